' Converts between ObjectIds, handles, hex strings and id containers, and reads and writes the
' editable points of drawing entities. GetPoints and SetPoints branch on the same class names and
' share a point order: SetPoints expects back the list that GetPoints returns for an entity. Some
' of those points are turned back into a radius, angles, a text height or image axes rather than
' stored directly. SetPoints also applies an optional scale factor to blocks, MText, PDF underlays
' and polyline widths. The remaining helpers de-duplicate id lists and chain lines and arcs into
' one lightweight polyline. Entities are opened straight from their ObjectId, and most are
' disposed by Using blocks.
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Open = Teigha.DatabaseServices.OpenMode

Public Module SupGenObjectId
    ''' <summary>
    ''' Extension method that gives the id's text form with every "(" and ")" removed, so the number
    ''' can be shown or parsed on its own.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> Public Function AsString(PrcOid As ObjectId) As String
        Return PrcOid.ToString.Replace("(", "").Replace(")", "")
    End Function
    ''' <summary>
    ''' Parses a hex handle string as an Integer and widens it to Long, so "1F" gives 31; text too
    ''' large for Integer fails here even though the return type is Long.
    ''' </summary>
    Public Function ObjHnd2Dec(HndStr As String) As Long
        Return Integer.Parse(HndStr, Globalization.NumberStyles.HexNumber)
    End Function
    ''' <summary>
    ''' Inverse of ObjHnd2Dec: format "X" writes uppercase hex with no leading zeros, so 31 gives
    ''' "1F".
    ''' </summary>
    Public Function ObjHnd2Str(HndDec As Long) As String
        Return HndDec.ToString("X")
    End Function
    ''' <summary>
    ''' Reads the raw handle value from the id and formats it as uppercase hex, so a handle value of
    ''' 255 gives "FF".
    ''' </summary>
    Public Function HandleString(PrcOid As ObjectId) As String
        Return PrcOid.Handle.Value.ToString("X")
    End Function
    Public Function ToArray(PrcOid As ObjectId) As ObjectId()
        Return {PrcOid}
    End Function
    Public Function ToCollection(PrcOid As ObjectId) As ObjectIdCollection
        Return New ObjectIdCollection({PrcOid})
    End Function
    Public Function ToList(PrcOid As ObjectId) As List(Of ObjectId)
        Return New List(Of ObjectId)({PrcOid})
    End Function
    Public Function ToInteger(PrcOid As ObjectId) As Integer
        Return System.Convert.ToInt32(PrcOid)
    End Function
    ''' <summary>
    ''' Looks the handle up in the active document's database, strips the parentheses from the id's
    ''' text, and returns that string converted implicitly to Long.
    ''' </summary>
    Public Function ObjHnd2ID(HndVal As Long) As Long
        Dim RtnStr As String = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.GetObjectId(False, New Handle(HndVal), 0).ToString.Replace("(", "").Replace(")", "")
        Return RtnStr
    End Function
    ''' <summary>
    ''' Accepts a Handle, an Integer or a hex String and resolves each to an ObjectId; any other
    ''' input, or a string that IsValid rejects, returns ObjectId.Null.
    ''' </summary>
    Public Function ObjMix2Oid(ChkObj As Object) As ObjectId
        Dim RtnOid As ObjectId = ObjectId.Null

        ' Handles are resolved against the database returned by ActDbs, and the id GetObjectId
        ' gives back is returned directly.
        If TypeOf ChkObj Is Handle Then
            Dim HndVal As Handle = ChkObj
            RtnOid = ActDbs().GetObjectId(False, HndVal, 0)
            Return RtnOid
        End If

        ' An Integer is taken as the id's own pointer value and wrapped in a new ObjectId, with no
        ' database lookup.
        If TypeOf ChkObj Is Integer Then
            Dim IntVal As New IntPtr(CInt(ChkObj))
            RtnOid = New ObjectId(IntVal)
            Return RtnOid
        End If

        ' Apostrophes are stripped before the hex parse. BitDepth decides whether the string is
        ' read as a 32-bit Integer or a 64-bit Long before TryGetObjectId is called.
        If TypeOf ChkObj Is String AndAlso IsValid(ChkObj.ToString) Then
            Dim IntVal As Integer
            Dim LonVal As Long

            ' If BitDepth reports neither 32 nor 64, neither branch runs and RtnOid stays Null.
            If BitDepth(ActEdt) = 32 Then
                IntVal = Integer.Parse(ChkObj.ToString.Replace("'", ""), Globalization.NumberStyles.HexNumber)
                ActDbs.TryGetObjectId(New Handle(IntVal), RtnOid)
            ElseIf BitDepth(ActEdt) = 64 Then
                LonVal = Long.Parse(ChkObj.ToString.Replace("'", ""), Globalization.NumberStyles.HexNumber)
                ActDbs.TryGetObjectId(New Handle(LonVal), RtnOid)
            End If
        End If

        Return RtnOid
    End Function
#Region "ObjectId Points"
    ''' <summary>
    ''' Returns the control points of one entity, chosen by its class name, in the fixed order that
    ''' SetPoints reads back. Classes with no matching case return an empty list.
    ''' </summary>
    Public Function GetPoints(ChkOid As ObjectId) As List(Of Point3d)
        Dim RtnLst As New List(Of Point3d)

        Select Case ChkOid.ObjectClass.Name

            Case "AcDbAlignedDimension"
                ' Dimension points are listed as dimension line point first, then the two
                ' extension line points; SetPoints writes them back by index 0, 1 and 2.
                Using SelObj As AlignedDimension = ChkOid.GetObject(Open.ForRead)
                    RtnLst.Add(SelObj.DimLinePoint)
                    RtnLst.Add(SelObj.XLine1Point)
                    RtnLst.Add(SelObj.XLine2Point)
                End Using

            Case "AcDbArc"
                ' Arcs give centre, start and end. SetPoints turns these back into two angles and
                ' a radius, not stored points.
                Using SelObj As Arc = ChkOid.GetObject(Open.ForRead)
                    RtnLst.Add(SelObj.Center)
                    RtnLst.Add(SelObj.StartPoint)
                    RtnLst.Add(SelObj.EndPoint)
                End Using

            Case "AcDbBlockReference"
                Using SelObj As BlockReference = ChkOid.GetObject(Open.ForRead)
                    RtnLst.Add(SelObj.Position)
                End Using

            Case "AcDbCircle"
                Using SelObj As Circle = ChkOid.GetObject(Open.ForRead)
                    RtnLst.Add(SelObj.Center)
                    ' The second point lies one radius from the centre. SetPoints measures its
                    ' distance from the centre to set the radius, so moving this point resizes the
                    ' circle.
                    RtnLst.Add(SelObj.Center.PntPolar(45, SelObj.Radius, Double.MinValue))
                End Using

            Case "AcDbEllipse"

            Case "AcDbFace"
                ' Four corners are read unconditionally, indexes 0 to 3.
                Using SelObj As Face = ChkOid.GetObject(Open.ForRead)
                    For SegInx As Integer = 0 To 3
                        RtnLst.Add(SelObj.GetVertexAt(SegInx))
                    Next SegInx
                End Using

            Case "AcDbHatch"
                ' Only polyline-type loops add points: each bulge vertex's XY is combined with the
                ' hatch elevation as Z. Loops made of other curves add no points in this method.
                Using SelObj As Hatch = ChkOid.GetObject(Open.ForRead)
                    Dim HatPln As Plane = SelObj.GetPlane

                    For LopInx As Integer = 0 To SelObj.NumberOfLoops - 1
                        Dim ActLop As HatchLoop = SelObj.GetLoopAt(LopInx)

                        ' Continue For skips the curve walk, because a polyline loop's geometry is
                        ' already covered by its bulge vertices.
                        If ActLop.IsPolyline Then
                            For Each VerLop As BulgeVertex In ActLop.Polyline
                                RtnLst.Add(New Point3d(VerLop.Vertex.X, VerLop.Vertex.Y, SelObj.Elevation))
                            Next VerLop
                            Continue For
                        End If

                        For Each ActAcg As Curve2d In ActLop.Curves
                            If TypeOf ActAcg Is LineSegment2d Then
                                Dim VerLop As Integer = 0
                            ElseIf TypeOf ActAcg Is CircularArc2d Then
                                Dim CrvInx As Integer = 0
                            ElseIf TypeOf ActAcg Is EllipticalArc2d Then
                                Dim CrvInx As Integer = 0
                            ElseIf TypeOf ActAcg Is NurbCurve2d Then
                                Dim CrvInx As Integer = 0
                            End If
                        Next ActAcg
                    Next LopInx
                End Using

            Case "AcDbMLeader"
                Using SelObj As MLeader = ChkOid.GetObject(Open.ForRead)
                    If SelObj.GetLeaderIndexes().Count > 0 Then
                        RtnLst.Add(SelObj.GetVertex(0, 0))
                    End If
                End Using

            Case "AcDbMline"
                Using SelObj As Mline = ChkOid.GetObject(Open.ForRead)
                    For I As Integer = 0 To SelObj.NumberOfVertices - 1
                        RtnLst.Add(SelObj.VertexAt(I))
                    Next I
                End Using

            Case "AcDbMText"
                Using SelObj As MText = ChkOid.GetObject(Open.ForRead)
                    RtnLst.Add(SelObj.Location)
                End Using

            Case "AcDbLine"
                Using SelObj As Line = ChkOid.GetObject(Open.ForRead)
                    RtnLst.Add(SelObj.StartPoint)
                    RtnLst.Add(SelObj.EndPoint)
                End Using

            Case "AcDbPdfReference"
                Using SelObj As PdfReference = ChkOid.GetObject(Open.ForRead)
                    RtnLst.Add(SelObj.Position)
                End Using

            Case "AcDbPoint"
                Using SelObj As DBPoint = ChkOid.GetObject(Open.ForRead)
                    RtnLst.Add(SelObj.Position)
                End Using

            Case "AcDbPolyFaceMesh"
                Using SelObj As PolyFaceMesh = ChkOid.GetObject(Open.ForRead)
                    Dim ChkVtx As DBObject

                    ' Enumerating the mesh yields both vertex and face records. Only
                    ' PolyFaceMeshVertex positions are kept, so the list index counts vertices
                    ' only, which SetPoints mirrors.
                    For Each VtxOid As ObjectId In SelObj
                        ChkVtx = VtxOid.GetObject(Open.ForRead)
                        If TypeOf ChkVtx Is PolyFaceMeshVertex Then
                            Using VtxFac As PolyFaceMeshVertex = ChkVtx
                                RtnLst.Add(VtxFac.Position)
                            End Using
                        End If
                    Next VtxOid
                End Using

            Case "AcDbPolygonMesh"
                Using SelObj As PolygonMesh = ChkOid.GetObject(Open.ForRead)
                    Dim VtxIdx As Integer = 0

                End Using

            Case "AcDbPolyline"
                Using SelObj As Polyline = ChkOid.GetObject(Open.ForRead)
                    For VtxInx As Integer = 0 To SelObj.NumberOfVertices - 1
                        RtnLst.Add(SelObj.GetPoint3dAt(VtxInx))
                    Next VtxInx
                End Using

            Case "AcDb2dPolyline"
                ' Erased vertex ids are skipped, so erased vertices add no entries to the list.
                Using SelObj As Polyline2d = ChkOid.GetObject(Open.ForRead)
                    For Each VtxOid As ObjectId In SelObj
                        If Not VtxOid.IsErased Then
                            Using VtxD2 As Vertex2d = VtxOid.GetObject(Open.ForRead)
                                RtnLst.Add(VtxD2.Position)
                            End Using
                        End If
                    Next VtxOid
                End Using

            Case "AcDb3dPolyline"
                Using SelObj As Polyline3d = ChkOid.GetObject(Open.ForRead)
                    For Each VtxOid As ObjectId In SelObj
                        If Not VtxOid.IsErased Then
                            Using VtxD3 As PolylineVertex3d = VtxOid.GetObject(Open.ForRead)
                                RtnLst.Add(VtxD3.Position)
                            End Using
                        End If
                    Next VtxOid
                End Using

            Case "AcDbRasterImage"
                Using SelObj As RasterImage = ChkOid.GetObject(Open.ForRead)
                    ' The list built so far is replaced by whatever Corners returns. SetPoints
                    ' reads indexes 0, 1 and 3 of this list to rebuild the image orientation.
                    RtnLst = Corners(SelObj)
                End Using

            Case "AcDbSolid"
                Using SelObj As Solid = ChkOid.GetObject(Open.ForRead)
                    For I As Integer = 0 To 3
                        RtnLst.Add(SelObj.GetPointAt(I))
                    Next
                End Using

            Case "AcDbSpline"
                Using SelObj As Spline = ChkOid.GetObject(Open.ForRead)
                    For I As Integer = 0 To SelObj.NumFitPoints - 1
                        RtnLst.Add(SelObj.GetFitPointAt(I))
                    Next I
                End Using

            Case "AcDbText"
                Using SelObj As DBText = ChkOid.GetObject(Open.ForRead)
                    RtnLst.Add(SelObj.Position)
                    RtnLst.Add(SelObj.AlignmentPoint)
                    ' The third point lies at the text height from the insertion point, found
                    ' through RtnLst(0). SetPoints turns the distance between points 0 and 2 back
                    ' into the height.
                    RtnLst.Add(RtnLst(0).PntPolar(0, SelObj.Height, Double.MinValue))
                End Using

            Case Else
                Dim ObjectNotFound As Integer = 0
        End Select

        Return RtnLst
    End Function
    ''' <summary>
    ''' Writes a point list in the order GetPoints produces and returns True only for the cases that
    ''' set RtnBool. Ellipse, MLeader, Hatch and unmatched classes return False even when they
    ''' change the entity. AvgScl defaults to 1, which leaves the scaled properties unchanged.
    ''' </summary>
    Public Function SetPoints(ChkOid As ObjectId, PntLst As List(Of Point3d), Optional AvgScl As Double = 1) As Boolean
        Dim RtnBool As Boolean = False

        Select Case ChkOid.ObjectClass.Name

            Case "AcDbAlignedDimension"
                Using SelObj As AlignedDimension = ChkOid.GetObject(Open.ForWrite)
                    SelObj.DimLinePoint = PntLst(0)
                    SelObj.XLine1Point = PntLst(1)
                    SelObj.XLine2Point = PntLst(2)
                End Using

            Case "AcDbArc"
                ' Angles come from the centre to each point, and the radius is the mean of the two
                ' distances, so both points need not lie on one circle. With centre (0,0), start
                ' (5,0) and end (0,7), the radius is (5 + 7) / 2 = 6.
                Using SelObj As Arc = ChkOid.GetObject(Open.ForWrite)
                    SelObj.Center = PntLst(0)
                    SelObj.StartAngle = AngleMath(PntLst(0), PntLst(1))
                    SelObj.EndAngle = AngleMath(PntLst(0), PntLst(2))
                    SelObj.Radius = (Distance(PntLst(0), PntLst(1), False) + Distance(PntLst(0), PntLst(2), False)) / 2
                End Using
                RtnBool = True

            Case "AcDbBlockReference"
                ' The block is moved by the XY difference only, so its Z is kept. It is then
                ' scaled about the new position. For example, a position of (2,3) and a target of
                ' (5,7) give a displacement of (3,4,0).
                Using SelObj As BlockReference = ChkOid.GetObject(Open.ForWrite)
                    Dim DifVct As Vector3d = New Vector3d(PntLst(0).X - SelObj.Position.X, PntLst(0).Y - SelObj.Position.Y, 0)
                    SelObj.TransformBy(Matrix3d.Displacement(DifVct))
                    ' The scaling must follow the move, because its base point is the target
                    ' PntLst(0), which the block only reaches after the displacement.
                    SelObj.TransformBy(Matrix3d.Scaling(AvgScl, PntLst(0)))
                End Using
                RtnBool = True

            Case "AcDbCircle"
                Using SelObj As Circle = ChkOid.GetObject(Open.ForWrite)
                    SelObj.Center = PntLst(0)
                    SelObj.Radius = Distance(SelObj.Center, PntLst(1), False)
                End Using
                RtnBool = True

            Case "AcDbEllipse"

            Case "AcDbFace"
                Using SelObj As Face = ChkOid.GetObject(Open.ForWrite)
                    For I As Integer = 0 To 3
                        ' Face and Solid both need at least four points in PntLst.
                        SelObj.SetVertexAt(CShort(I), PntLst(I))
                    Next
                End Using
                RtnBool = True

            Case "AcDbHatch"
                ' AddInx walks PntLst across all loops, so points are consumed in the same
                ' loop-then-vertex order GetPoints used. The Z of each point is dropped.
                Dim AddInx As Integer = 0

                Using SelObj As Hatch = ChkOid.GetObject(Open.ForWrite)
                    For LopInx As Integer = 0 To SelObj.NumberOfLoops - 1
                        Dim ActLop As HatchLoop = SelObj.GetLoopAt(LopInx)
                        Dim ActTyp As HatchLoopTypes = SelObj.LoopTypeAt(LopInx)

                        ' The loop type is tested as a bit flag, so a loop whose type combines
                        ' Polyline with other flags is still updated vertex by vertex.
                        If (SelObj.LoopTypeAt(LopInx) And HatchLoopTypes.Polyline) = HatchLoopTypes.Polyline Then
                            For VtxInx As Integer = 0 To ActLop.Polyline.Count - 1
                                Dim PlnPnt As Point2d = New Point2d(PntLst(AddInx).X, PntLst(AddInx).Y)
                                ActLop.Polyline(VtxInx).Vertex = PlnPnt
                                AddInx += 1
                            Next
                            Continue For
                        End If

                        For Each ActAcg As Curve2d In ActLop.Curves
                            If TypeOf ActAcg Is LineSegment2d Then
                                Dim CrvInx As Integer = 0

                            ElseIf TypeOf ActAcg Is CircularArc2d Then
                                Dim CrvInx As Integer = 0

                            ElseIf TypeOf ActAcg Is EllipticalArc2d Then
                                Dim CrvInx As Integer = 0

                            ElseIf TypeOf ActAcg Is NurbCurve2d Then
                                Dim CrvInx As Integer = 0

                            End If
                        Next ActAcg
                    Next LopInx
                    ' The hatch is re-evaluated after its boundary vertices change, and Visible is
                    ' set off then on, which leaves the hatch visible whatever its earlier state.
                    SelObj.EvaluateHatch(True)
                    SelObj.Visible = False
                    SelObj.Visible = True

                End Using

            Case "AcDbLine"
                Using SelObj As Line = ChkOid.GetObject(Open.ForWrite)
                    SelObj.StartPoint = PntLst(0)
                    SelObj.EndPoint = PntLst(1)
                End Using
                RtnBool = True

            Case "AcDbMLeader"
                Using SelObj As MLeader = ChkOid.GetObject(Open.ForWrite)
                    ' Only the first vertex of leader 0 is moved, matching the single point
                    ' GetPoints returns for MLeaders.
                    SelObj.SetFirstVertex(0, PntLst(0))
                End Using

            Case "AcDbMline"
                Using SelObj As Mline = ChkOid.GetObject(Open.ForWrite)
                    For I As Integer = 0 To SelObj.NumberOfVertices - 1
                        SelObj.MoveVertexAt(I, PntLst(I))
                    Next
                    SelObj.Update()
                End Using
                RtnBool = True

            Case "AcDbMText"
                Using SelObj As MText = ChkOid.GetObject(Open.ForWrite)
                    ' Scaling happens about the old location before the move, so the text grows in
                    ' place and is then moved to PntLst(0).
                    SelObj.TransformBy(Matrix3d.Scaling(AvgScl, SelObj.Location))
                    SelObj.Location = PntLst(0)
                End Using
                RtnBool = True

            Case "AcDbPdfReference"
                Using SelObj As PdfReference = ChkOid.GetObject(Open.ForWrite)
                    SelObj.TransformBy(Matrix3d.Scaling(AvgScl, SelObj.Position))
                    SelObj.Position = PntLst(0)
                End Using
                RtnBool = True

            Case "AcDbPoint"
                Using SelObj As DBPoint = ChkOid.GetObject(Open.ForWrite)
                    SelObj.Position = PntLst(0)
                End Using
                RtnBool = True
            Case "AcDbPolyFaceMesh"
                Using SelObj As PolyFaceMesh = ChkOid.GetObject(Open.ForWrite)
                    Dim VtxInx As Integer = 0

                    For Each VtxOid As ObjectId In SelObj
                        Using ChkVtx As DBObject = VtxOid.GetObject(Open.ForWrite)
                            If TypeOf ChkVtx Is PolyFaceMeshVertex Then
                                Dim VtxFac As PolyFaceMeshVertex = ChkVtx
                                VtxFac.Position = PntLst(VtxInx)
                                VtxInx += 1
                            End If
                        End Using
                    Next VtxOid
                End Using
                RtnBool = True

            Case "AcDbPolyline"
                Using SelObj As Polyline = ChkOid.GetObject(Open.ForWrite)
                    For I As Integer = 0 To PntLst.Count - 1
                        ' The loop runs over PntLst.Count, not the vertex count. Only XY is
                        ' written to each vertex, and the Z of the first point becomes the shared
                        ' elevation.
                        SelObj.SetPointAt(I, New Point2d(PntLst(I).X, PntLst(I).Y))
                    Next
                    SelObj.Elevation = PntLst(0).Z
                    'Limit unscaling a polyline to only those polyline(s) with a "width"
                    If SelObj.ConstantWidth > 0 Then SelObj.ConstantWidth = SelObj.ConstantWidth * AvgScl
                End Using
                RtnBool = True

            Case "AcDb2dPolyline"
                Using SelObj As Polyline2d = ChkOid.GetObject(Open.ForWrite)
                    Dim VtxInx As Integer = 0

                    ' VtxInx advances for every enumerated vertex id, and each surviving vertex
                    ' takes the point at that position.
                    For Each VtxOid As ObjectId In SelObj
                        If Not VtxOid.IsErased Then
                            Using VtxD2 As Vertex2d = VtxOid.GetObject(Open.ForWrite)
                                VtxD2.Position = PntLst(VtxInx)
                            End Using
                        End If
                        VtxInx += 1
                    Next VtxOid
                    ' Unlike the lightweight polyline case, the width is multiplied here even when
                    ' it is zero, which leaves a zero width unchanged.
                    SelObj.ConstantWidth = SelObj.ConstantWidth * AvgScl
                End Using
                RtnBool = True
            Case "AcDb3dPolyline"
                Using SelObj As Polyline3d = ChkOid.GetObject(Open.ForWrite)
                    Dim VtxInx As Integer = 0

                    For Each VtxOid As ObjectId In SelObj
                        If Not VtxOid.IsErased Then
                            Using VtxD3 As PolylineVertex3d = VtxOid.GetObject(Open.ForWrite)
                                VtxD3.Position = PntLst(VtxInx)
                            End Using
                        End If
                        VtxInx += 1
                    Next VtxOid
                End Using
                RtnBool = True
            Case "AcDbRasterImage"
                Using SelObj As RasterImage = ChkOid.GetObject(Open.ForWrite)
                    ' Rotation comes from point 0 toward point 3. The image width is the distance
                    ' from point 0 to point 3, and the height is the distance from point 0 to
                    ' point 1.
                    SelObj.Rotation = AngleMath(PntLst(0), PntLst(3))
                    Dim VctYaw As Double = Distance(PntLst(0), PntLst(3), False)
                    Dim VctPch As Double = Distance(PntLst(0), PntLst(1), False)
                    Dim valOrigin As Point3d = PntLst(0)
                    Dim valXAxis As Vector3d
                    Dim valYAxis As Vector3d

                    ' The zero-rotation branch builds the same axes the rotated formula would give
                    ' at angle 0, as plain axis-aligned width and height vectors.
                    If SelObj.Rotation = 0 Then
                        valXAxis = New Vector3d(VctYaw, 0, 0)
                        valYAxis = New Vector3d(0, VctPch, 0)
                    Else
                        ' The width vector (w,0) and the height vector (0,h) are rotated by the
                        ' standard 2D formulas. With w=10, h=4 and a quarter-turn rotation, the X
                        ' axis becomes (0,10) and the Y axis becomes (-4,0).
                        Dim YawPnt As New Point2d(VctYaw * Math.Cos(SelObj.Rotation) - ((0) * Math.Sin(SelObj.Rotation)), VctYaw * Math.Sin(SelObj.Rotation) + (0) * Math.Cos(SelObj.Rotation))
                        valXAxis = New Vector3d(YawPnt.X, YawPnt.Y, 0)
                        Dim PchPnt As New Point2d(0 * Math.Cos(SelObj.Rotation) - (VctPch) * Math.Sin(SelObj.Rotation), 0 * Math.Sin(SelObj.Rotation) + (VctPch) * Math.Cos(SelObj.Rotation))
                        valYAxis = New Vector3d(PchPnt.X, PchPnt.Y, 0)
                    End If

                    ' The new orientation places the image at point 0, with axis vectors whose
                    ' lengths give its size in drawing units.
                    SelObj.Orientation = New CoordinateSystem3d(valOrigin, valXAxis, valYAxis)

                End Using
                RtnBool = True

            Case "AcDbSolid"
                Using SelObj As Solid = ChkOid.GetObject(Open.ForWrite)
                    For I As Integer = 0 To 3
                        SelObj.SetPointAt(CShort(I), PntLst(I))
                    Next
                End Using
                RtnBool = True

            Case "AcDbSpline"
                Using SelObj As Spline = ChkOid.GetObject(Open.ForWrite)
                    For I As Integer = 0 To SelObj.NumFitPoints - 1
                        SelObj.SetFitPointAt(I, PntLst(I))
                    Next I
                End Using
                RtnBool = True

            Case "AcDbText"
                Using SelObj As DBText = ChkOid.GetObject(Open.ForWrite)
                    SelObj.Position = PntLst(0)
                    ' The alignment point is written only for non-default justification, because
                    ' base-left text is placed by its position alone.
                    If SelObj.Justify <> AttachmentPoint.BaseLeft Then SelObj.AlignmentPoint = PntLst(1)
                    SelObj.Height = Distance(PntLst(0), PntLst(2), False)
                End Using
                RtnBool = True

            Case Else

        End Select

        Return RtnBool
    End Function
#End Region 'ObjectId Points
    ''' <summary>
    ''' Value type that holds two ObjectIds together without any relation between them being
    ''' enforced.
    ''' </summary>
    Structure ObjectIdPair
        Public Item1 As ObjectId
        Public Item2 As ObjectId
        Public Sub New(ValOne As ObjectId, ValTwo As ObjectId)
            Item1 = ValOne
            Item2 = ValTwo
        End Sub
    End Structure
    ''' <summary>
    ''' Appends only when the id is absent. Contains is a linear scan, so each call costs time
    ''' proportional to the list length.
    ''' </summary>
    Public Sub CheckAdd(ChkLst As List(Of ObjectId), AddOid As ObjectId)
        If ChkLst.Contains(AddOid) = False Then
            ChkLst.Add(AddOid)
        End If
    End Sub
    ''' <summary>
    ''' ByRef lets the caller's variable be replaced. When there are no duplicates, the list is left
    ''' as it was, in its original order.
    ''' </summary>
    Public Sub PurgeDups(ByRef ChkLst As List(Of ObjectId))
        If ChkLst.Count > 1 Then
            Dim OidChk As New List(Of ObjectId)(ChkLst)
            OidChk.Sort()
            ' The result is seeded with the smallest id, and the loop then keeps the first id of
            ' each run of equal sorted ids. For example, [B,A,B] sorts to [A,B,B] and yields
            ' [A,B].
            Dim OidRtn As New List(Of ObjectId)({OidChk(0)})
            Dim OidHld As ObjectId = OidRtn(0)
            For Each AcgOid As ObjectId In OidChk
                If AcgOid.Equals(OidHld) = False Then
                    OidRtn.Add(AcgOid)
                    OidHld = AcgOid
                End If
            Next AcgOid
            ' A de-duplicated result is in sorted order, not the caller's original order.
            If OidRtn.Count < OidChk.Count Then ChkLst = OidRtn
        End If
    End Sub
    ''' <summary>
    ''' Builds an unsaved lightweight polyline by chaining the lines and arcs among the ids end to
    ''' end. Other entity types are ignored. Returns Nothing when fewer than two segments connect.
    ''' </summary>
    Public Function ToPolyline(ChkLst As List(Of ObjectId)) As Polyline
        Dim SegLst As New List(Of Segment)

        ' Arcs carry their bulge from Bulge, and lines get a bulge of 0, so each Segment holds
        ' start, end and curvature.
        For Each AcgOid As ObjectId In ChkLst
            Dim SelObj As Entity = AcgOid.GetObject(Open.ForRead)

            If TypeOf SelObj Is Arc Then
                Dim Microbe As Arc = TryCast(SelObj, Arc)
                SegLst.Add(New Segment(Microbe.StartPoint, Microbe.EndPoint, Bulge(Microbe)))
            ElseIf TypeOf SelObj Is Line Then
                Dim Microbe As Line = TryCast(SelObj, Line)
                SegLst.Add(New Segment(Microbe.StartPoint, Microbe.EndPoint, 0))
            End If
        Next AcgOid

        ' The first collected segment seeds the chain, and every later segment must connect to its
        ' growing ends.
        Dim RtnLst As New List(Of Segment)
        RtnLst.Add(SegLst(0))
        SegLst.RemoveAt(0)

        Dim NoMatch As Boolean = False
        ' Each pass attaches at most one segment to the start or the end of the chain. The loop
        ' stops when all segments are used or a full pass finds no match, which leaves any
        ' unconnected segments out.
        While NoMatch = False
            Dim RmvInx As Integer = -1
            Dim NewBeg As Segment = RtnLst(0)
            Dim NewEnd As Segment = RtnLst(RtnLst.Count - 1)

            For InxAt As Integer = 0 To SegLst.Count - 1
                Dim ChkSeg As Segment = SegLst(InxAt)

                ' The checks use FuzzEquals, so nearly coincident ends still join. The first two
                ' cases attach a segment as it is, the last two reverse it first.
                If ChkSeg.EndPnt.FuzzEquals(NewBeg.BegPnt, True) = True Then
                    RtnLst.Insert(0, ChkSeg)
                    RmvInx = InxAt
                    Exit For
                ElseIf ChkSeg.BegPnt.FuzzEquals(NewEnd.EndPnt, True) = True Then
                    RtnLst.Add(ChkSeg)
                    RmvInx = InxAt
                    Exit For
                ElseIf ChkSeg.BegPnt.FuzzEquals(NewBeg.BegPnt, True) = True Then
                    ' For example, with a chain from (0,0) to (1,0), a line from (1,1) to (1,0)
                    ' matches the fourth case and is appended reversed as (1,0) to (1,1).
                    RtnLst.Insert(0, ChkSeg.Reversed)
                    RmvInx = InxAt
                    Exit For
                ElseIf ChkSeg.EndPnt.FuzzEquals(NewEnd.EndPnt, True) = True Then
                    RtnLst.Add(ChkSeg.Reversed)
                    RmvInx = InxAt
                    Exit For
                End If
            Next InxAt

            ' The matched segment is removed only after the For loop exits, so the indexes used
            ' during the scan stay valid.
            If RmvInx > -1 Then
                SegLst.RemoveAt(RmvInx)
                If SegLst.Count = 0 Then NoMatch = True
            Else
                NoMatch = True
            End If
        End While

        If RtnLst.Count > 1 Then
            ' Each segment adds its start point with its bulge, and the last segment also adds its
            ' end point, so n segments give n+1 vertices.
            Dim RtnPly As New Polyline(RtnLst.Count)  '(NumberOfVertices)
            RtnPly.SetDatabaseDefaults()

            For I As Integer = 0 To RtnLst.Count - 1
                Dim SegItm As Segment = RtnLst(I)
                ' The bulge is stored on the start vertex because it describes the curve from that
                ' vertex to the next one.
                RtnPly.AddVertexAt(I, SegItm.BegPnt.To2D, SegItm.BulFac, 0, 0)
                If I = RtnLst.Count - 1 Then RtnPly.AddVertexAt(I + 1, SegItm.EndPnt.To2D, 0, 0, 0)
            Next I

            ' An exact Equals, not FuzzEquals, decides closure. A closed chain drops its repeated
            ' last vertex and sets Closed, so the closing segment is drawn from the last vertex
            ' back to the first.
            If RtnLst(RtnLst.Count - 1).EndPnt.Equals(RtnLst(0).BegPnt) Then
                RtnPly.RemoveVertexAt(RtnPly.NumberOfVertices - 1)
                RtnPly.Closed = True
            End If
            Return RtnPly
        End If

        ' Reached when the chain has only one segment, so no polyline is built.
        Return Nothing

    End Function
    Public Function ToCollection(ChkLst As List(Of ObjectId)) As ObjectIdCollection
        ' An empty list gets a new empty collection instead of one built from an empty array.
        If ChkLst.Count > 0 Then Return New ObjectIdCollection(ChkLst.ToArray)
        Return New ObjectIdCollection
    End Function
    Public Function ToArray(ChkCol As ObjectIdCollection) As ObjectId()
        ' Goes through ToList, so the array keeps the collection's enumeration order.
        Return ToList(ChkCol).ToArray
    End Function
    Public Function ToList(ChkCol As ObjectIdCollection) As List(Of ObjectId)
        Dim RtnLst As New List(Of ObjectId)

        For Each VtxOid As ObjectId In ChkCol
            RtnLst.Add(VtxOid)
        Next VtxOid
        Return RtnLst
    End Function
End Module
