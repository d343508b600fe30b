' Three editor commands and a helper build 3D solids in the active drawing or break them down.
' ConvexHull reads the selected point entities, gives their coordinates to MIConvexHull, and
' passes the hull's triangles to FormBestCase, which joins them into one mesh and tries to turn it
' into a solid. ExplodeToFaces replaces a solid's surface with triangular Face entities, and
' ExtrudePath sweeps a circle, ellipse, polygon or rectangle profile along each selected polyline.
' Each command filters its selection by DXF entity name and does its work in one transaction that
' it commits at the end. ExtrudePath keeps its last answers through RegGetValue and RegPutValue
' under the name held in lclSrcNam.
Imports BAS = Bricscad.ApplicationServices
Imports BDB = Teigha.DatabaseServices
Imports BEI = Bricscad.EditorInput
Imports BG = Teigha.Geometry
Imports BR = Bricscad.Runtime
Friend Module SolCmdUtils
    ''' <summary>
    ''' Nothing is built unless the selection returns OK, because all the work sits under that
    ''' check.
    ''' </summary>
    Public Sub ConvexHull()
        ActEdt.SetCommandHelp("")
        Dim lclSrcNam As String = "SolCnvHul"
        ActEdt.EchoString("DS> Select points for convex hull ...", True)
        Dim lclTypValLst As New List(Of BDB.TypedValue)
        ' The filter keeps only POINT entities, which is what lets the loop below cast every
        ' selected id to DBPoint with DirectCast.
        lclTypValLst.Add(New BDB.TypedValue(BDB.DxfCode.Start, "POINT"))
        Dim lclSelFlt As New BEI.SelectionFilter(lclTypValLst.ToArray)
        Dim lclPmtSSetRes As BEI.PromptSelectionResult = ActEdt.GetSelection(lclSelFlt)
        If lclPmtSSetRes.Status() = BEI.PromptStatus.OK Then
            Dim lclPlyFceId As BDB.ObjectId = BDB.ObjectId.Null
            Dim lclParIdLst As New List(Of BDB.ObjectId)(lclPmtSSetRes.Value.GetObjectIds)
            Using lclAppNewId As BDB.Transaction = ActDbs.TransactionManager.StartTransaction
                Dim lclPntLstArr As New List(Of Double())
                For Each lclObjId As BDB.ObjectId In lclParIdLst
                    Dim lclPnt As BDB.DBPoint = DirectCast(lclObjId.GetObject(BDB.OpenMode.ForRead), BDB.DBPoint)
                    ' Point2Array turns each position into a Double array, the vertex form that
                    ' ConvexHull.Create takes, and the list is handed over as one jagged array.
                    lclPntLstArr.Add(lclPnt.Position.Point2Array)
                Next
                ' The hull is held as Object, so Faces below is found by late binding at run time;
                ' 1.0E-10 is the tolerance passed to the hull builder.
                Dim lclConHul As Object = MIConvexHull.ConvexHull.Create(lclPntLstArr.ToArray, 1.0E-10)
                Dim lclTriLst As New List(Of Triangle)
                ' For three-dimensional input the hull faces are triangles, so vertices 0, 1 and 2
                ' cover each face, and Array2Point maps each coordinate array back to a Point3d.
                For Each lclCnvFac As MIConvexHull.DefaultConvexFace(Of MIConvexHull.DefaultVertex) In lclConHul.Faces
                    Dim ptA As BG.Point3d = lclCnvFac.Vertices(0).Position.Array2Point
                    Dim ptB As BG.Point3d = lclCnvFac.Vertices(1).Position.Array2Point
                    Dim ptC As BG.Point3d = lclCnvFac.Vertices(2).Position.Array2Point
                    lclTriLst.Add(New Triangle(ptA, ptB, ptC, 0))
                Next
                ' FormBestCase joins all these triangles into one mesh with shared vertices and
                ' appends either a solid or the mesh itself.
                lclPlyFceId = FormBestCase(lclTriLst)
                lclAppNewId.Commit()
            End Using
        End If
    End Sub
    Public Sub ExplodeToFaces()
        ActEdt.SetCommandHelp("")
        Dim lclTypValLst As New List(Of BDB.TypedValue)
        lclTypValLst.Add(New BDB.TypedValue(BDB.DxfCode.Start, "3DSOLID"))
        Dim lclSelFlt As New BEI.SelectionFilter(lclTypValLst.ToArray)
        ' DELOBJ is read once, before anything else; any value above zero makes the command erase
        ' the converted solids, and the notice is echoed before the selection prompt so the user
        ' knows this while picking.
        Dim lclErsObj As Boolean = BAS.Application.GetSystemVariable("DELOBJ") > 0
        Dim lclSolFceIdLst As New List(Of BDB.ObjectId)
        If lclErsObj Then ActEdt.EchoString("DS> NOTICE: Source Solid(s) Will Be Deleted !!!", True)
        Dim lclPmtSSetRes As BEI.PromptSelectionResult = ActEdt.GetSelection(lclSelFlt)
        If lclPmtSSetRes.Status() = BEI.PromptStatus.OK Then
            Dim lclParIdLst As New List(Of BDB.ObjectId)(lclPmtSSetRes.Value.GetObjectIds)
            Using lclAppNewId As BDB.Transaction = ActDbs.TransactionManager.StartTransaction
                ' Model space is opened for write once, before the loop, and every new face is
                ' added to it.
                Dim lclBlkRecLst As BDB.BlockTableRecord = ModelSpace(ActDbs, BDB.OpenMode.ForWrite)
                For Each lclSldId As BDB.ObjectId In lclParIdLst
                    Dim lclSolObj As BDB.Solid3d = lclSldId.GetObject(BDB.OpenMode.ForRead)
                    ' ToTriangles gives the solid's surface as triangles, and a solid that yields
                    ' fewer than three is left untouched.
                    Dim lclTriLst As List(Of Triangle) = lclSolObj.ToTriangles
                    If lclTriLst.Count >= 3 Then
                        For Each lclTri As Triangle In lclTriLst
                            ' A Face has four corners, so repeating PointA as the fourth makes a
                            ' three-sided face; SetPropertiesFrom then copies the solid's layer,
                            ' color and other common properties onto it.
                            Dim lclFceRec As BDB.Face = lclBlkRecLst.AddFace(lclTri.PointA, lclTri.PointB, lclTri.PointC, lclTri.PointA)
                            lclFceRec.SetPropertiesFrom(lclSolObj)
                        Next
                        ' Only solids that produced faces go into this list, so even with DELOBJ
                        ' on, a solid that gave fewer than three triangles is kept.
                        lclSolFceIdLst.Add(lclSldId)
                    End If
                Next
                ' The erase runs after every solid has been processed and before Commit, so the
                ' new faces and the erasures are saved together.
                If lclErsObj Then ActDbs.ObjectErase(lclSolFceIdLst)
                lclAppNewId.Commit()
            End Using
        End If
    End Sub
    ''' <summary>
    ''' The shape keyword is asked once, but its sizes are asked again for every selected path,
    ''' because those prompts sit inside the loop over paths.
    ''' </summary>
    Public Sub ExtrudePath()
        ActEdt.SetCommandHelp("")
        Dim lclSrcNam As String = "SolExtPth"
        Dim lclTypValLst As New List(Of BDB.TypedValue)
        lclTypValLst.Add(New BDB.TypedValue(BDB.DxfCode.Start, "POLYLINE,LWPOLYLINE"))
        Dim lclSelFlt As New BEI.SelectionFilter(lclTypValLst.ToArray)
        Dim lclPmtSSetRes As BEI.PromptSelectionResult = ActEdt.GetSelection(lclSelFlt)
        If lclPmtSSetRes.Status = BEI.PromptStatus.OK Then
            Dim lclPmtKwdOptBas As New BEI.PromptKeywordOptions(vbCrLf & "DS> Extrude Shape:")
            lclPmtKwdOptBas.Keywords.Add("Circle")
            lclPmtKwdOptBas.Keywords.Add("Ellipse")
            lclPmtKwdOptBas.Keywords.Add("Polygon")
            lclPmtKwdOptBas.Keywords.Add("Rectangle")
            ' The last chosen shape, read back under PriOpt, becomes the default, with Circle when
            ' nothing has been stored.
            lclPmtKwdOptBas.Keywords.Default = RegGetValue("ZalvaVio", lclSrcNam, "PriOpt", "Circle")
            Dim lclPmtKwdRes As BEI.PromptResult = ActEdt.GetKeywords(lclPmtKwdOptBas)
            ' Both OK and Keyword statuses count as a choice, and StringResult holds the chosen
            ' keyword in either case.
            If lclPmtKwdRes.Status = BEI.PromptStatus.OK Or lclPmtKwdRes.Status = BEI.PromptStatus.Keyword Then
                Dim lclDbObjCol As New BDB.DBObjectCollection
                ' The shape is stored before any geometry is made, so it is kept even if a later
                ' size prompt is cancelled.
                RegPutValue("ZalvaVio", lclSrcNam, "PriOpt", lclPmtKwdRes.StringResult)
                Using lclAppNewId As BDB.Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each lclLinId As BDB.ObjectId In lclPmtSSetRes.Value.GetObjectIds
                        ' The same collection is reused for every path, so it is cleared first to
                        ' keep the previous path's profile out of this path's region.
                        lclDbObjCol.Clear()
                        Dim lclPthEnt As BDB.Curve = DirectCast(lclLinId.GetObject(BDB.OpenMode.ForRead), BDB.Curve)
                        ' Parameter 0 is the path start; on a polyline the parameters count
                        ' segments, so parameter 1 is the end of the first segment, and the
                        ' profile faces along that first segment's direction.
                        Dim lclStpLin As BG.Point3d = lclPthEnt.GetPointAtParameter(0.0)
                        Dim lclEdpLin As BG.Point3d = lclPthEnt.GetPointAtParameter(1.0)
                        Select Case lclPmtKwdRes.StringResult
                            Case "Circle"
                                Dim lclPmtDblOptDia As New BEI.PromptDoubleOptions(vbCrLf & "DS> Circle Diameter:")
                                lclPmtDblOptDia.DefaultValue = RegGetValue("ZalvaVio", lclSrcNam, "CirDia", 1.0)
                                Dim lclPmtDblResDia As BEI.PromptDoubleResult = ActEdt.GetDouble(lclPmtDblOptDia)
                                If lclPmtDblResDia.Status = BEI.PromptStatus.OK Then
                                    RegPutValue("ZalvaVio", lclSrcNam, "CirDia", lclPmtDblResDia.Value)
                                    Dim lclCirEnt As New BDB.Circle
                                    lclCirEnt.SetPropertiesFrom(lclPthEnt)
                                    ' The circle is centred on the path start, and its normal is
                                    ' the vector to the end of the first segment, so it lies
                                    ' square to the path there.
                                    lclCirEnt.Center() = lclStpLin
                                    ' The prompt asks for a diameter, so the radius is half of it;
                                    ' a value of 1 gives a radius of 0.5.
                                    lclCirEnt.Radius() = lclPmtDblResDia.Value * 0.5
                                    lclCirEnt.Normal() = lclStpLin.GetVectorTo(lclEdpLin)
                                    lclDbObjCol.Add(lclCirEnt)
                                End If
                            Case "Ellipse"
                                Dim lclPmtDblOptWid As New BEI.PromptDoubleOptions(vbCrLf & "DS> Ellipse Width:")
                                lclPmtDblOptWid.DefaultValue = RegGetValue("ZalvaVio", lclSrcNam, "EllWid", 1.0)
                                Dim lclPmtDblResWid As BEI.PromptDoubleResult = ActEdt.GetDouble(lclPmtDblOptWid)
                                If lclPmtDblResWid.Status = BEI.PromptStatus.OK Then
                                    Dim lclPmtDblOptHgt As New BEI.PromptDoubleOptions(vbCrLf & "DS> Ellipse Height:")
                                    lclPmtDblOptHgt.DefaultValue = RegGetValue("ZalvaVio", lclSrcNam, "EllHgt", 1.0)
                                    Dim lclPmtDblResHgt As BEI.PromptDoubleResult = ActEdt.GetDouble(lclPmtDblOptHgt)
                                    If lclPmtDblResHgt.Status = BEI.PromptStatus.OK Then
                                        Dim lclPmtDblOptRot As New BEI.PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                                        lclPmtDblOptRot.DefaultValue = RegGetValue("ZalvaVio", lclSrcNam, "EllRot", 0.0)
                                        Dim lclPmtDblResRot As BEI.PromptDoubleResult = ActEdt.GetDouble(lclPmtDblOptRot)
                                        If lclPmtDblResRot.Status = BEI.PromptStatus.OK Then
                                            ' All three ellipse values are stored only after the
                                            ' third prompt succeeds, so cancelling partway leaves
                                            ' the stored defaults unchanged.
                                            RegPutValue("ZalvaVio", lclSrcNam, "EllWid", lclPmtDblResWid.Value)
                                            RegPutValue("ZalvaVio", lclSrcNam, "EllHgt", lclPmtDblResHgt.Value)
                                            RegPutValue("ZalvaVio", lclSrcNam, "EllRot", lclPmtDblResRot.Value)
                                            Dim lclPthNrm As BG.Vector3d = lclStpLin.GetVectorTo(lclEdpLin).GetNormal
                                            ' GetPerpendicularVector gives a direction square to
                                            ' the path that carries the width, and the path normal
                                            ' crossed with it carries the height.
                                            Dim lclWidVec As BG.Vector3d = lclPthNrm.GetPerpendicularVector.GetNormal
                                            ' The Ellipse constructor takes a major axis vector
                                            ' and a radius ratio no greater than 1, so the longer
                                            ' of width and height becomes the major axis. Width 4
                                            ' and height 2 give a major vector of length 2 along
                                            ' the width direction and a ratio of 0.5. Width 2 and
                                            ' height 4 give length 2 along the height direction
                                            ' and the same ratio, and equal values take the width
                                            ' branch with a ratio of 1.
                                            Dim lclMajVec As BG.Vector3d = If(lclPmtDblResWid.Value >= lclPmtDblResHgt.Value, lclWidVec * (lclPmtDblResWid.Value * 0.5), lclPthNrm.CrossProduct(lclWidVec) * (lclPmtDblResHgt.Value * 0.5))
                                            Dim lclMinVec As Double = Math.Min(lclPmtDblResWid.Value, lclPmtDblResHgt.Value) / Math.Max(lclPmtDblResWid.Value, lclPmtDblResHgt.Value)
                                            ' Start and end parameters of 0 and two pi make a full
                                            ' ellipse, centred on the origin in the plane square
                                            ' to the path direction.
                                            Dim lclElpEnt As New BDB.Ellipse(New BG.Point3d, lclPthNrm, lclMajVec, lclMinVec, 0.0, 2.0 * Math.PI)
                                            ' A zero angle skips the transform; otherwise the
                                            ' entered angle goes through ToRadians, since
                                            ' Matrix3d.Rotation takes radians, and the ellipse
                                            ' turns about its own normal through the origin.
                                            If Not lclPmtDblResRot.Value.Equals(0.0) Then lclElpEnt.TransformBy(BG.Matrix3d.Rotation(lclPmtDblResRot.Value.ToRadians, lclElpEnt.Normal, New BG.Point3d))
                                            lclDbObjCol.Add(lclElpEnt)
                                        End If
                                    End If
                                End If
                            Case "Polygon"
                                Dim lclPmtIntOptSid As New BEI.PromptIntegerOptions(vbCrLf & "DS> Number of Sides:")
                                ' LowerLimit 3 makes the prompt refuse fewer sides, which keeps
                                ' the step angle at 120 or below.
                                lclPmtIntOptSid.LowerLimit = 3
                                lclPmtIntOptSid.DefaultValue = RegGetValue("ZalvaVio", lclSrcNam, "PolSid", 3)
                                Dim lclPmtIntResSid As BEI.PromptIntegerResult = ActEdt.GetInteger(lclPmtIntOptSid)
                                If lclPmtIntResSid.Status = BEI.PromptStatus.OK Then
                                    Dim lclPmtDblOptDia As New BEI.PromptDoubleOptions(vbCrLf & "DS> Inscribed Diameter:")
                                    lclPmtDblOptDia.DefaultValue = RegGetValue("ZalvaVio", lclSrcNam, "PolDia", 1.0)
                                    Dim lclPmtDblResDia As BEI.PromptDoubleResult = ActEdt.GetDouble(lclPmtDblOptDia)
                                    If lclPmtDblResDia.Status = BEI.PromptStatus.OK Then
                                        Dim lclPmtDblOptRot As New BEI.PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                                        lclPmtDblOptRot.DefaultValue = RegGetValue("ZalvaVio", lclSrcNam, "PolRot", 0.0)
                                        Dim lclPmtDblResRot As BEI.PromptDoubleResult = ActEdt.GetDouble(lclPmtDblOptRot)
                                        If lclPmtDblResRot.Status = BEI.PromptStatus.OK Then
                                            RegPutValue("ZalvaVio", lclSrcNam, "PolSid", lclPmtIntResSid.Value)
                                            RegPutValue("ZalvaVio", lclSrcNam, "PolDia", lclPmtDblResDia.Value)
                                            RegPutValue("ZalvaVio", lclSrcNam, "PolRot", lclPmtDblResRot.Value)
                                            Dim lclVtxInd As Integer = 0
                                            ' With 6 sides the step is 60, so the loop below
                                            ' places six vertices on a circle of half the entered
                                            ' diameter.
                                            Dim lclStpAng As Double = 360.0 / lclPmtIntResSid.Value
                                            Dim lclPolEnt As New BDB.Polyline(lclPmtIntResSid.Value)
                                            ' The loop stops half a step short of 360, so no last
                                            ' vertex lands on the first; 4 sides gives angles 0,
                                            ' 90, 180 and 270.
                                            For lclAngPol As Double = 0.0 To 360.0 - lclStpAng * 0.5 Step lclStpAng
                                                Dim lclVtxPnt As BG.Point3d = New BG.Point3d().PointPolar(lclAngPol, lclPmtDblResDia.Value * 0.5)
                                                ' Each vertex is added at the running index
                                                ' lclVtxInd, so it goes to the end and the outline
                                                ' follows the angles in order.
                                                lclPolEnt.AddVertexAt(lclVtxInd, lclVtxPnt.To2D, 0.0, 0.0, 0.0)
                                                lclVtxInd += 1
                                            Next
                                            lclPolEnt.Closed() = True
                                            ' Normal is set after the 2D vertices are in place,
                                            ' which tilts the polyline's plane to face along the
                                            ' first path segment.
                                            lclPolEnt.Normal() = lclStpLin.GetVectorTo(lclEdpLin)
                                            ' The rotation follows the same rule as the ellipse: a
                                            ' zero angle skips it, and the turn is about the
                                            ' polyline's normal through the origin.
                                            If Not lclPmtDblResRot.Value.Equals(0.0) Then lclPolEnt.TransformBy(BG.Matrix3d.Rotation(lclPmtDblResRot.Value.ToRadians, lclPolEnt.Normal, New BG.Point3d))
                                            lclDbObjCol.Add(lclPolEnt)
                                        End If
                                    End If
                                End If
                            Case "Rectangle"
                                Dim lclPmtDblOptWid As New BEI.PromptDoubleOptions(vbCrLf & "DS> Rectangle Width:")
                                lclPmtDblOptWid.DefaultValue = RegGetValue("ZalvaVio", lclSrcNam, "RecWid", 1.0)
                                Dim lclPmtDblResWid As BEI.PromptDoubleResult = ActEdt.GetDouble(lclPmtDblOptWid)
                                If lclPmtDblResWid.Status = BEI.PromptStatus.OK Then
                                    Dim lclPmtDblOptHgt As New BEI.PromptDoubleOptions(vbCrLf & "DS> Rectangle Height:")
                                    lclPmtDblOptHgt.DefaultValue = RegGetValue("ZalvaVio", lclSrcNam, "RecHgt", 1.0)
                                    Dim lclPmtDblResHgt As BEI.PromptDoubleResult = ActEdt.GetDouble(lclPmtDblOptHgt)
                                    If lclPmtDblResHgt.Status = BEI.PromptStatus.OK Then
                                        Dim lclPmtDblOptRot As New BEI.PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                                        lclPmtDblOptRot.DefaultValue = RegGetValue("ZalvaVio", lclSrcNam, "RecRot", 0.0)
                                        Dim lclPmtDblResRot As BEI.PromptDoubleResult = ActEdt.GetDouble(lclPmtDblOptRot)
                                        If lclPmtDblResRot.Status = BEI.PromptStatus.OK Then
                                            RegPutValue("ZalvaVio", lclSrcNam, "RecWid", lclPmtDblResWid.Value)
                                            RegPutValue("ZalvaVio", lclSrcNam, "RecHgt", lclPmtDblResHgt.Value)
                                            RegPutValue("ZalvaVio", lclSrcNam, "RecRot", lclPmtDblResRot.Value)
                                            Dim lclPolEnt As New BDB.Polyline(4)
                                            ' Corners sit at plus and minus half the entered values,
                                            ' so the outline is the width by the height; width 1
                                            ' and height 1 give a 1 by 1 square centred on the
                                            ' origin.
                                            lclPolEnt.AddVertexAt(0, New BG.Point2d(-lclPmtDblResWid.Value * 0.5, -lclPmtDblResHgt.Value * 0.5), 0.0, 0.0, 0.0)
                                            lclPolEnt.AddVertexAt(1, New BG.Point2d(-lclPmtDblResWid.Value * 0.5, +lclPmtDblResHgt.Value * 0.5), 0.0, 0.0, 0.0)
                                            lclPolEnt.AddVertexAt(2, New BG.Point2d(+lclPmtDblResWid.Value * 0.5, +lclPmtDblResHgt.Value * 0.5), 0.0, 0.0, 0.0)
                                            lclPolEnt.AddVertexAt(3, New BG.Point2d(+lclPmtDblResWid.Value * 0.5, -lclPmtDblResHgt.Value * 0.5), 0.0, 0.0, 0.0)
                                            ' Closing adds the fourth edge back to the first
                                            ' corner, so the region builder gets a closed loop.
                                            lclPolEnt.Closed() = True
                                            lclPolEnt.Normal() = lclStpLin.GetVectorTo(lclEdpLin)
                                            If Not lclPmtDblResRot.Value.Equals(0.0) Then lclPolEnt.TransformBy(BG.Matrix3d.Rotation(lclPmtDblResRot.Value.ToRadians, lclPolEnt.Normal, New BG.Point3d))
                                            lclDbObjCol.Add(lclPolEnt)
                                        End If
                                    End If
                                End If
                        End Select
                        ' CreateFromCurves turns the profile curves into regions, and only the
                        ' first region is swept below.
                        Dim lclRvdCol As BDB.DBObjectCollection = BDB.Region.CreateFromCurves(lclDbObjCol)
                        ' A failure while building or appending the solid is reported for this
                        ' path alone, and the loop goes on to the next path.
                        Try
                            Dim lclSldExt3d As New BDB.Solid3d
                            ' A taper angle of 0 keeps the profile the same size along the whole
                            ' path.
                            lclSldExt3d.ExtrudeAlongPath(lclRvdCol.Item(0), lclPthEnt, 0.0)
                            ' The new solid is appended through ActSpc and registered with ActTrn,
                            ' so the database takes it over.
                            ActSpc.AppendEntity(lclSldExt3d)
                            ActTrn.AddNewlyCreatedDBObject(lclSldExt3d, True)
                        Catch ex As Exception
                            ActEdt.EchoString("DS> Error Processing [" & lclLinId.AsString & "]", True)
                        Finally
                            ' The region collection and the profile curves were never added to the
                            ' database, so they are disposed here whether the sweep worked or not.
                            If lclRvdCol IsNot Nothing Then lclRvdCol.Dispose()
                            For Each lclCrvObj As BDB.DBObject In lclDbObjCol
                                lclCrvObj.Dispose()
                            Next
                        End Try
                    Next
                    lclAppNewId.Commit()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' The function returns the id of whatever it appends: a solid when the mesh converts, or else
    ''' the mesh itself.
    ''' </summary>
    Private Function FormBestCase(ByVal TriLst As List(Of Triangle)) As BDB.ObjectId
        Dim lclPlyFceId As BDB.ObjectId = BDB.ObjectId.Null
        Dim lclBlkRecMdl As BDB.BlockTableRecord = ModelSpace(ActDbs, BDB.OpenMode.ForWrite)
        ' SortedPointList is disposable, so Using releases it once the indices and the point
        ' collection have been taken from it.
        Using lclSrtPntLst As New SortedPointList
            For Each lclTri As Triangle In TriLst
                lclSrtPntLst.Add(lclTri.PointA)
                lclSrtPntLst.Add(lclTri.PointB)
                lclSrtPntLst.Add(lclTri.PointC)
            Next
            ' Audit runs after every corner has been added and before any IndexOf call, so the
            ' indices below refer to the list in its final state.
            lclSrtPntLst.Audit()
            Dim lclVtxIndLst As New BG.Int32Collection
            For Each lclTri As Triangle In TriLst
                ' The face list holds each face's corner count followed by that many point
                ' indices, so two triangles give eight entries: 3, i, j, k, 3, l, m, n.
                lclVtxIndLst.Add(3)
                lclVtxIndLst.Add(lclSrtPntLst.IndexOf(lclTri.PointA))
                lclVtxIndLst.Add(lclSrtPntLst.IndexOf(lclTri.PointB))
                lclVtxIndLst.Add(lclSrtPntLst.IndexOf(lclTri.PointC))
            Next
            Dim lclPlyFce7 As New BDB.SubDMesh
            lclPlyFce7.SetDatabaseDefaults()
            ' Subdivision level 0 keeps the mesh unsmoothed, so it follows the triangles exactly.
            lclPlyFce7.SetSubDMesh(lclSrtPntLst.Points.ToCollection, lclVtxIndLst, 0)
            Try
                ' ConvertToSolid with False and True asks for a faceted, optimized solid rather
                ' than a smoothed one.
                Dim lclSldFce7 As BDB.Solid3d = lclPlyFce7.ConvertToSolid(False, True)
                lclBlkRecMdl.AppendEntity(lclSldFce7)
                ActTrn.AddNewlyCreatedDBObject(lclSldFce7, True)
                lclPlyFceId = lclSldFce7.ObjectId
                ' The mesh is disposed on this path because it was never added to the database and
                ' the solid replaces it.
                lclPlyFce7.Dispose()
            Catch ex As Exception
                ' When conversion throws, the mesh itself is appended and its id returned, so the
                ' hull still shows up in the drawing.
                lclBlkRecMdl.AppendEntity(lclPlyFce7)
                ActTrn.AddNewlyCreatedDBObject(lclPlyFce7, True)
                lclPlyFceId = lclPlyFce7.ObjectId
            End Try
        End Using
        Return lclPlyFceId
    End Function

End Module
