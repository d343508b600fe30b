' Works on triangulated surfaces held as lists of Triangle. It drapes points onto them, finds
' neighbors, edges and enclosing triangles, builds flattened or capped copies, gathers statistics,
' sums cut and fill between two matching surfaces, derives Voronoi edges and writes a LandXML
' file. Each routine takes the triangle list as its first argument, and the module keeps no state
' between calls. Several routines depend on position: ElevatePoints pairs its grid entries with
' triangles by index, Volumes pairs its two lists by index, and FindAllNeighbors returns one list
' per triangle in input order. Voronoi calls GetEdges to get the outer boundary.
Imports System.IO
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Public Module TriangleList

    '''<summary>Elevates a list of points PntLst based on a list of triangles TriLst.</summary>
    '''<param name="TriLst">Triangles List</param>
    '''<param name="PntLst">Points List</param>
    '''<param name="UseInd">True to use triangle index (Default), False for Nearest</param>
    '''<remarks>Useful when TriLst represents top or bottom top of solids.</remarks>
    Public Sub ElevatePoints(TriLst As List(Of Triangle), ByRef PntLst As List(Of Point3d), Optional UseInd As Boolean = True)
        ' When UseInd is True, a coarse grid over the overall extents filters triangles before the
        ' exact Encloses test; otherwise every triangle is tested directly. Both branches use the
        ' first triangle that encloses a point.
        If UseInd Then
            '-----------------------------------------------------------------------------
            Dim ActExt As Extents3d = Nothing
            Dim TriInd As TriIndex
            ' TriLst2 holds one TriIndex per triangle in the same order as TriLst, so index Tr in
            ' the search below refers to the same triangle in both lists.
            Dim TriLst2 As New List(Of TriIndex)
            For Each MyTri As Triangle In TriLst
                ' Resetting TriInd clears the values left from the previous triangle, so each
                ' bounding box starts empty before its three vertices are added.
                TriInd = Nothing
                TriInd.ActExt = Nothing
                TriInd.ActExt.AddPoint(MyTri.PointA)
                TriInd.ActExt.AddPoint(MyTri.PointB)
                TriInd.ActExt.AddPoint(MyTri.PointC)
                ' ActExt grows to cover every triangle and gives the common origin and span for
                ' the grid.
                ActExt.AddExtents(TriInd.ActExt)
                TriLst2.Add(TriInd)
            Next
            '-----------------------------------------------------------------------------
            Dim GRdiv As Int32 = 251
            ' With GRdiv at 251 the extent is split into 250 rows and 250 columns. For example, an
            ' extent 500 units wide gives ColWid = 2.
            Dim RowHgt As Double = ActExt.Height / (GRdiv - 1)
            Dim ColWid As Double = ActExt.Width / (GRdiv - 1)
            For Row As Int32 = 0 To TriLst2.Count - 1
                TriInd = TriLst2(Row)
                ' Row and column bounds come from the triangle's box relative to the grid origin,
                ' floored or ceiled, then widened by one cell on each side. With ColWid = 2, a box
                ' from X offset 10 to 15 gives LftCol = floor(5) - 1 = 4 and RgtCol = ceil(7.5) +
                ' 1 = 9.
                TriInd.BotRow = Math.Floor((TriInd.ActExt.MinPoint.Y - ActExt.MinPoint.Y) / RowHgt) - 1
                TriInd.LftCol = Math.Floor((TriInd.ActExt.MinPoint.X - ActExt.MinPoint.X) / ColWid) - 1
                TriInd.RgtCol = Math.Ceiling((TriInd.ActExt.MaxPoint.X - ActExt.MinPoint.X) / ColWid) + 1
                TriInd.TopRow = Math.Ceiling((TriInd.ActExt.MaxPoint.Y - ActExt.MinPoint.Y) / RowHgt) + 1
                ' TriIndex is a structure, so the changed copy must be written back into the list
                ' or the bounds would be lost.
                TriLst2(Row) = TriInd
            Next
            '-----------------------------------------------------------------------------
            Dim ActElv As Double
            Dim ActRow As Int32
            Dim ActCol As Int32
            For Pa As Int32 = 0 To PntLst.Count - 1
                ' A point that no triangle encloses keeps this starting value of -32767 and is
                ' still passed to SetElevAbsolute. The other branch instead leaves such points
                ' untouched.
                ActElv = -32767
                ' The point's cell comes from converting offset over cell size to Int32, which
                ' rounds to the nearest integer rather than flooring. In the example above, an X
                ' offset of 12 gives ActCol = 6, which passes 4 < 6 < 9.
                ActRow = (PntLst(Pa).Y - ActExt.MinPoint.Y) / RowHgt
                ActCol = (PntLst(Pa).X - ActExt.MinPoint.X) / ColWid
                For Tr As Int32 = 0 To TriLst2.Count - 1
                    ' The strict comparisons against the padded bounds give a quick rejection.
                    ' Only triangles whose widened box holds the point's cell reach the exact
                    ' Encloses test, and ElevationAt runs only for the first one that passes.
                    If ActRow > TriLst2(Tr).BotRow AndAlso
                      ActRow < TriLst2(Tr).TopRow AndAlso
                      ActCol > TriLst2(Tr).LftCol AndAlso
                      ActCol < TriLst2(Tr).RgtCol AndAlso
                      TriLst(Tr).Encloses(PntLst(Pa)) Then
                        ActElv = TriLst(Tr).ElevationAt(PntLst(Pa))
                        Exit For
                    End If
                Next
                ' The chosen elevation, or the starting value, is handed to SetElevAbsolute for
                ' this list entry.
                SupGenPoint3d.SetElevAbsolute(PntLst(Pa), ActElv)
            Next
            '-----------------------------------------------------------------------------
        Else
            '-----------------------------------------------------------------------------
            For Pa As Int32 = 0 To PntLst.Count - 1
                ' Without the grid, each point is tested against triangles in list order. In the
                ' worst case that costs points times triangles Encloses calls.
                For Each MyTri As Triangle In TriLst
                    If MyTri.Encloses(PntLst(Pa)) Then
                        Dim MyElv As Double = MyTri.ElevationAt(PntLst(Pa))
                        ' Points outside all triangles never reach this call and keep their
                        ' existing elevation.
                        SupGenPoint3d.SetElevAbsolute(PntLst(Pa), MyElv)
                        Exit For
                    End If
                Next
            Next
            '-----------------------------------------------------------------------------
        End If
    End Sub

    ''' <summary>
    ''' Per-triangle cache used only by ElevatePoints: the triangle's bounding box plus its padded
    ''' range of grid rows and columns.
    ''' </summary>
    Public Structure TriIndex
        ''' <summary>
        ''' Bounding box of the triangle's three vertices.
        ''' </summary>
        Dim ActExt As Extents3d
        ''' <summary>
        ''' Rows and columns are counted from the overall extents' minimum point. BotRow and LftCol
        ''' sit one cell below the box, TopRow and RgtCol one cell above it, and a point is accepted
        ''' only strictly between them.
        ''' </summary>
        Dim BotRow As Int32
        Dim TopRow As Int32
        Dim LftCol As Int32
        Dim RgtCol As Int32
    End Structure

    '''<summary>Returns the Extents3d of a list of triangles TriLst based on their vertex points.</summary>
    '''<param name="TriLst">Triangles List</param>
    '''<remarks>Warning: Extents3d.IsValid will be false if no triangles.</remarks>
    Public Function Extents(TriLst As List(Of Triangle)) As Extents3d
        '--------------------------------------------------------------------------------------------------
        Extents = Nothing
        ' Every vertex of every triangle is added, so shared vertices are added more than once
        ' without changing the result.
        For Each MyTri As Triangle In TriLst
            Extents.AddPoint(MyTri.PointA)
            Extents.AddPoint(MyTri.PointB)
            Extents.AddPoint(MyTri.PointC)
        Next
        '--------------------------------------------------------------------------------------------------
    End Function

    '''<summary>Returns all neighbors of a triangle PriInd from list of Triangles TriLst.</summary>
    '''<param name="TriLst">Triangles List</param>
    '''<remarks>Neighbor triangles are ones with a common segment (edge).</remarks>
    Public Function FindNeighbors(TriLst As List(Of Triangle), PriInd As Int32) As List(Of Int32)
        '--------------------------------------------------------------------------------
        FindNeighbors = New List(Of Int32)
        '--------------------------------------------------------------------------------
        Dim SecInd As Int32
        Dim TrgInd As Int32
        ' The primary triangle's edges are fetched once and compared against the edges of every
        ' other triangle.
        Dim TriSegs As List(Of Segment) = TriLst(PriInd).Segments
        '--------------------------------------------------------------------------------
        For SecInd = 0 To TriLst.Count - 1
            ' A triangle is never reported as its own neighbor.
            If Not PriInd.Equals(SecInd) Then
                ' TrgInd stays -1 until some pair of edges gives a non-zero CompareId; the first
                ' such pair ends both inner loops.
                TrgInd = -1
                Dim CmpSegs As List(Of Segment) = TriLst(SecInd).Segments
                For Each TriSeg As Segment In TriSegs
                    For Each CmpSeg As Segment In CmpSegs
                        If TriSeg.CompareId(CmpSeg) <> 0 Then
                            TrgInd = SecInd
                            Exit For
                        End If
                    Next
                    If TrgInd > -1 Then Exit For
                Next
                ' Each other triangle is added at most once, so neighbors come out in ascending
                ' index order. The scan checks every other triangle, so its cost grows with the
                ' square of the edge comparisons.
                If TrgInd > -1 Then FindNeighbors.Add(TrgInd)
            End If
        Next SecInd
        '--------------------------------------------------------------------------------
    End Function

    '''<summary>Returns a List (of list of Integers) which represent neighbors of each triangle in list of Triangles TriLst.</summary>
    '''<param name="TriLst">Triangles List</param>
    Public Function FindAllNeighbors(TriLst As List(Of Triangle)) As List(Of List(Of Int32))
        '--------------------------------------------------------------------------------
        Dim BegTim As DateTime = Now
        ' Reports progress in the editor and yields through DoEvents so the message appears before
        ' the long all-pairs scan starts.
        SupGenEditor.EchoString(SupGenEditor.ActEdt, "DS> Determining Neighbors ... ", False)
        SupGenSystem.DoEvents()
        '--------------------------------------------------------------------------------
        FindAllNeighbors = New List(Of List(Of Int32))
        Dim SecLst As List(Of Int32)
        '--------------------------------------------------------------------------------
        For PriInd As Int32 = 0 To TriLst.Count - 1
            SecLst = New List(Of Int32)
            ' The edge test is the same as in FindNeighbors, repeated for every triangle as the
            ' primary one.
            Dim TriSegs As List(Of Segment) = TriLst(PriInd).Segments
            For SecInd As Int32 = 0 To TriLst.Count - 1
                If Not PriInd.Equals(SecInd) Then
                    Dim TrgInd As Int32 = -1
                    Dim CmpSegs As List(Of Segment) = TriLst(SecInd).Segments
                    For Each TriSeg As Segment In TriSegs
                        For Each CmpSeg As Segment In CmpSegs
                            If TriSeg.CompareId(CmpSeg) <> 0 Then
                                TrgInd = SecInd
                                Exit For
                            End If
                        Next
                        If TrgInd > -1 Then Exit For
                    Next
                    If TrgInd > -1 Then SecLst.Add(TrgInd)
                End If
            Next
            FindAllNeighbors.Add(SecLst)
        Next
        '--------------------------------------------------------------------------------
        SupGenEditor.EchoString(SupGenEditor.ActEdt, "DS> Determining Neighbors ... " & Now.Subtract(BegTim).TotalSeconds.ToString("0.0000 Seconds"), True)
        SupGenSystem.DoEvents()
        '--------------------------------------------------------------------------------
    End Function

    '''<summary>Returns the (zero-based) index of the triangle that encloses point EncPnt from the list of Triangles TriLst.</summary>
    '''<param name="TriLst">Triangles List</param>
    '''<param name="EncPnt">Enclosed Point</param>
    Public Function FindTriangleAt(TriLst As List(Of Triangle), EncPnt As Point3d) As Int32
        '---------------------------------------------------------------------------------------
        FindTriangleAt = -1
        '---------------------------------------------------------------------------------------
        For Tr As Int32 = 0 To TriLst.Count - 1
            ' The first enclosing triangle wins. If none encloses EncPnt, or the list is empty,
            ' the result stays -1.
            If TriLst(Tr).Encloses(EncPnt) Then
                FindTriangleAt = Tr
                Exit For
            End If
        Next
        '---------------------------------------------------------------------------------------
    End Function

    '''<summary>Returns the triangles of list of triangles TriLst adjusted to a new elevation NewElv.</summary>
    '''<param name="TriLst">Triangles List</param>
    '''<param name="NewElv">Elevation to use for vertices of all triangles.</param>
    Public Function Flattened(TriLst As List(Of Triangle), Optional NewElv As Double = 0.0) As List(Of Triangle)
        '---------------------------------------------------------------------------------------------
        Flattened = New List(Of Triangle)
        '---------------------------------------------------------------------------------------------
        For Each MyTri As Triangle In TriLst
            Dim PtA, PtB, PtC As Point3d
            PtA = MyTri.PointA
            PtB = MyTri.PointB
            PtC = MyTri.PointC
            ' Only Z is replaced, and X and Y are kept, so each triangle's plan shape and 2D area
            ' stay the same. New triangles are built, and the input points are only read.
            PtA = New Point3d(PtA.X, PtA.Y, NewElv)
            PtB = New Point3d(PtB.X, PtB.Y, NewElv)
            PtC = New Point3d(PtC.X, PtC.Y, NewElv)
            Flattened.Add(New Triangle(PtA, PtB, PtC, 0))
        Next
        '---------------------------------------------------------------------------------------------
    End Function

    '''<summary>Returns the edges (perimeter edges by default) of a list of triangles TriLst.</summary>
    '''<param name="TriLst">Triangles List</param>
    '''<param name="IncAll">True to add interior triangle edges</param>
    '''<remarks>Boundary edges are those not shared with another triangle.</remarks>
    Public Function GetEdges(TriLst As List(Of Triangle), Optional IncAll As Boolean = False) As List(Of Segment)
        '---------------------------------------------------------------------------------------------------------------------------------------------------------
        GetEdges = New List(Of Segment)
        '---------------------------------------------------------------------------------------------------------------------------------------------------------
        Dim SegCnt As New Dictionary(Of String, Int32)
        Dim SegLst As New Dictionary(Of String, Segment)
        '---------------------------------------------------------------------------------------------------------------------------------------------------------
        For Each MyTri As Triangle In TriLst
            Dim TriSegs As List(Of Segment) = MyTri.Segments
            For Each MySeg As Segment In TriSegs
                ' Normalize runs before the key is built, so the key reflects the normalized
                ' endpoint order.
                MySeg.Normalize()
                ' The key uses only X and Y of both ends at two decimals. Z is ignored, and
                ' endpoints that round to the same values share a key; an edge from (0,0) to (1,0)
                ' keys as 0.00|0.00|1.00|0.00.
                Dim KyStr As String = MySeg.BegPnt.X.ToString("0.00") & "|" & MySeg.BegPnt.Y.ToString("0.00") & "|" & MySeg.EndPnt.X.ToString("0.00") & "|" & MySeg.EndPnt.Y.ToString("0.00")
                If Not SegCnt.ContainsKey(KyStr) Then
                    SegCnt.Add(KyStr, 1)
                    SegLst.Add(KyStr, MySeg)
                Else
                    Dim ActVal As Int32 = SegCnt(KyStr)
                    ' A second occurrence of the same key, such as the same edge from a
                    ' neighboring triangle, raises the count to 2.
                    SegCnt(KyStr) = ActVal + 1
                End If
            Next
        Next
        '---------------------------------------------------------------------------------------------------------------------------------------------------------
        If IncAll Then
            ' With IncAll, every distinct key is returned once, whatever its count.
            For Each SegKvp As KeyValuePair(Of String, Int32) In SegCnt
                GetEdges.Add(SegLst(SegKvp.Key))
            Next
        Else
            For Each SegKvp As KeyValuePair(Of String, Int32) In SegCnt
                ' A count of 1 means only one triangle uses the edge, so it lies on the boundary.
                ' An edge shared by two triangles has a count of 2 and is skipped.
                If SegKvp.Value = 1 Then
                    GetEdges.Add(SegLst(SegKvp.Key))
                End If
            Next
        End If
        '---------------------------------------------------------------------------------------------------------------------------------------------------------
    End Function

    '''<summary>Returns the edges of triangles connected to point TriPnt.</summary>
    '''<param name="TriLst">Triangles List</param>
    '''<param name="TriPnt">Point with triangles.</param>
    Public Function GetEdgesAt(TriLst As List(Of Triangle), TriPnt As Point3d) As List(Of Segment)
        '------------------------------------------------------------------------------------------
        Dim ActPnt As Point3d
        '------------------------------------------------------------------------------------------
        GetEdgesAt = New List(Of Segment)
        ' Coordinates are rounded to four decimals on both sides of the comparison, so vertices
        ' that agree to that precision count as the same point.
        ActPnt = SupGenPoint3d.Rounded(TriPnt, 4)
        For Each MyTri As Triangle In TriLst
            ' Only the first matching vertex of a triangle is used. Both edges taken from that
            ' triangle start at the matching vertex and run to the other two.
            If SupGenPoint3d.Rounded(MyTri.PointA, 4).Equals(ActPnt) Then
                SegmentList.CheckAdd(GetEdgesAt, New Segment(MyTri.PointA, MyTri.PointB))
                SegmentList.CheckAdd(GetEdgesAt, New Segment(MyTri.PointA, MyTri.PointC))
            ElseIf SupGenPoint3d.Rounded(MyTri.PointB, 4).Equals(ActPnt) Then
                SegmentList.CheckAdd(GetEdgesAt, New Segment(MyTri.PointB, MyTri.PointA))
                SegmentList.CheckAdd(GetEdgesAt, New Segment(MyTri.PointB, MyTri.PointC))
            ElseIf SupGenPoint3d.Rounded(MyTri.PointC, 4).Equals(ActPnt) Then
                SegmentList.CheckAdd(GetEdgesAt, New Segment(MyTri.PointC, MyTri.PointA))
                SegmentList.CheckAdd(GetEdgesAt, New Segment(MyTri.PointC, MyTri.PointB))
            End If
        Next
        '------------------------------------------------------------------------------------------
    End Function

    '''<summary>Returns list of Triangles TriLst with Z values adjusted to not exceed value MaxElv.</summary>
    '''<param name="TriLst">Triangles List</param>
    '''<param name="MaxElv">Maximum Elevation</param>
    Public Function Maximized(TriLst As List(Of Triangle), MaxElv As Double) As List(Of Triangle)
        '-------------------------------------------------------------------------------
        Maximized = New List(Of Triangle)
        '-------------------------------------------------------------------------------
        For T As Int32 = 0 To TriLst.Count - 1
            Dim MyTri As Triangle = TriLst(T)
            ' Each vertex is handed the smaller of its own Z and MaxElv. A vertex at 12.0 with
            ' MaxElv 10.0 gets 10.0, while one at 8.0 gets 8.0.
            SupGenPoint3d.SetElevAbsolute(MyTri.PointA, Math.Min(MyTri.PointA.Z, MaxElv))
            SupGenPoint3d.SetElevAbsolute(MyTri.PointB, Math.Min(MyTri.PointB.Z, MaxElv))
            SupGenPoint3d.SetElevAbsolute(MyTri.PointC, Math.Min(MyTri.PointC.Z, MaxElv))
            Maximized.Add(MyTri)
        Next
        '-------------------------------------------------------------------------------
    End Function

    '''<summary>Returns a series of statistics for a list of triangles, TriLst.</summary>
    '''<param name="TriLst">Triangles List</param>
    Public Function Statistics(TriLst As List(Of Triangle)) As Dictionary(Of String, String)
        '-------------------------------------------------------------------------------------------
        Const FmtStr As String = "F4"
        ' Planars, Slopeds and Slopes each hold one entry per triangle in the same order, and the
        ' weighted slope averages rely on that alignment.
        Dim VerPnts As New List(Of Point3d)
        Dim Planars As New List(Of Double)
        Dim Slopeds As New List(Of Double)
        Dim Sides As New List(Of Double)
        Dim MyPlanar As Double
        Dim MySloped As Double
        Dim TotPlanar As Double
        Dim TotSloped As Double
        Dim Slopes As New List(Of Double)
        Dim MinSlp As Double = Double.MaxValue
        Dim MinPnt As Point3d = Nothing
        Dim MaxSlp As Double = Double.MinValue
        Dim MaxPnt As Point3d = Nothing
        '-------------------------------------------------------------------------------------------
        For Each MyTri As Triangle In TriLst
            ' All vertices are gathered here and de-duplicated after the loop, so shared vertices
            ' count once in the point total and in the elevation average and median.
            VerPnts.AddRange(MyTri.Points)
            MyPlanar = MyTri.Area2D
            MySloped = MyTri.Area3D
            ' Planar and sloped areas are kept both as running totals and per triangle. The
            ' per-triangle lists later serve as weights for the slope averages.
            TotPlanar += MyPlanar
            Planars.Add(MyPlanar)
            TotSloped += MySloped
            Slopeds.Add(MySloped)
            Dim MySlp As Double = MyTri.Slope
            Slopes.Add(MySlp)
            ' Each triangle adds three side lengths, so shared edges appear twice in Sides; this
            ' does not change the minimum or maximum.
            Sides.Add(MyTri.SideAB)
            Sides.Add(MyTri.SideBC)
            Sides.Add(MyTri.SideCA)
            ' The strict comparisons keep the first triangle that reaches the lowest or highest
            ' slope, and that triangle's MyTri(-1) point is what is reported.
            If MySlp < MinSlp Then
                MinSlp = MySlp
                MinPnt = MyTri(-1)
            End If
            If MySlp > MaxSlp Then
                MaxSlp = MySlp
                MaxPnt = MyTri(-1)
            End If
        Next
        '-------------------------------------------------------------------------------------------
        ' Calculate extents (in 3D) of triangles.
        SupGenPoint3d.PurgeDups(VerPnts, False)
        ' The extents come from the purged vertex set and supply the X, Y and Z ranges reported
        ' below.
        Dim MyExt As Extents3d = SupGenPoint3d.Extents(VerPnts)
        Dim Elevns As List(Of Double) = SupGenPoint3d.Elevations(VerPnts)
        Dim AvgElv As Double = SupGenDouble.Average(Elevns)
        Dim MedElv As Double = SupGenDouble.Median(Elevns)
        '-------------------------------------------------------------------------------------------
        Dim MinAre As Double = SupGenDouble.Minimum(Planars)
        Dim MaxAre As Double = SupGenDouble.Maximum(Planars)
        '-------------------------------------------------------------------------------------------
        Dim MinSid As Double = SupGenDouble.Minimum(Sides)
        Dim MaxSid As Double = SupGenDouble.Maximum(Sides)
        '-------------------------------------------------------------------------------------------
        Statistics = New Dictionary(Of String, String)
        Statistics.Add("Number of Points: ", VerPnts.Count.ToString)
        Statistics.Add("Minimum X Coordinate:", MyExt.MinPoint.X.ToString(FmtStr))
        Statistics.Add("Minimum Y Coordinate:", MyExt.MinPoint.Y.ToString(FmtStr))
        Statistics.Add("Maximum X Coordinate:", MyExt.MaxPoint.X.ToString(FmtStr))
        Statistics.Add("Maximum Y Coordinate:", MyExt.MaxPoint.Y.ToString(FmtStr))
        Statistics.Add("Minimimum Elevation:", MyExt.MinPoint.Z.ToString(FmtStr))
        Statistics.Add("Maximimum Elevation:", MyExt.MaxPoint.Z.ToString(FmtStr))
        Statistics.Add("Average Elevation:", AvgElv.ToString(FmtStr))
        Statistics.Add("Median Elevation:", MedElv.ToString(FmtStr))
        Statistics.Add("Number of Triangles: ", TriLst.Count.ToString)
        Statistics.Add("Surface (Slope) Area:", TotSloped.ToString(FmtStr))
        Statistics.Add("Planar (Flat) Area:", TotPlanar.ToString(FmtStr))
        Statistics.Add("Planar Area Minimum:", MinAre.ToString(FmtStr))
        Statistics.Add("Planar Area Maximum:", MaxAre.ToString(FmtStr))
        Statistics.Add("Minimum Edge Length:", MinSid.ToString(FmtStr))
        Statistics.Add("Maximum Edge Length:", MaxSid.ToString(FmtStr))
        Statistics.Add("Minimum Slope Value:", SupGenDouble.Minimum(Slopes).ToString(FmtStr))
        Statistics.Add("Minimum Slope Point:", SupGenPoint3d.ToStringXYZ(MinPnt, "F2"))
        Statistics.Add("Maximum Slope Value:", SupGenDouble.Maximum(Slopes).ToString(FmtStr))
        Statistics.Add("Maximum Slope Point:", SupGenPoint3d.ToStringXYZ(MaxPnt, "F2"))
        Statistics.Add("Simple Average Slope:", SupGenDouble.Average(Slopes).ToString(FmtStr))
        ' The weighted averages pass the per-triangle planar or sloped areas alongside the slopes,
        ' so larger triangles weigh more.
        Statistics.Add("Weighted Avg2D Slope:", SupGenDouble.Average(Slopes, Planars).ToString(FmtStr))
        Statistics.Add("Weighted Avg3D Slope:", SupGenDouble.Average(Slopes, Slopeds).ToString(FmtStr))
        Statistics.Add("Median Slope Value:", SupGenDouble.Median(Slopes).ToString(FmtStr))
        '-------------------------------------------------------------------------------------------
    End Function

    '''<summary>Calculates the difference in volume between triangle lists BasLst and CmpLst.</summary>
    '''<param name="BasLst">Base Triangle List</param>
    '''<param name="CmpLst">Comparison Triangle List</param>
    '''<param name="IncAre">True to calculate areas and volumes.</param>
    '''<remarks>If lists do not match, there will be errors.</remarks>
    Public Function Volumes(BasLst As List(Of Triangle), CmpLst As List(Of Triangle), Optional IncAre As Boolean = True) As Triangulation.VolResults
        ' Each triangle in BasLst is paired with the triangle at the same index in CmpLst, so
        ' CmpLst must have at least as many entries as BasLst.
        Volumes = Nothing
        Dim ActDif As Double
        If IncAre Then
            For Tri As Int32 = 0 To BasLst.Count - 1
                ' The sign of Volume sets the category: below zero is cut, above zero is fill, and
                ' exactly zero adds only to NonAre. For example, ActDif = -3.5 adds 3.5 to CutVol
                ' and the triangle's planar area to CutAre.
                ActDif = BasLst(Tri).Volume(CmpLst(Tri))
                If ActDif = 0 Then
                    Volumes.NonAre += BasLst(Tri).Area2D
                ElseIf ActDif < 0 Then
                    Volumes.CutAre += BasLst(Tri).Area2D
                    Volumes.CutVol += Math.Abs(ActDif)
                ElseIf ActDif > 0 Then
                    Volumes.FilAre += BasLst(Tri).Area2D
                    Volumes.FilVol += ActDif
                End If
                ' FltAre takes every base triangle's planar area, while PriAre and SecAre sum the
                ' sloped areas of the base and comparison surfaces.
                Volumes.FltAre += BasLst(Tri).Area2D
                Volumes.PriAre += BasLst(Tri).Area3D
                Volumes.SecAre += CmpLst(Tri).Area3D
            Next
        Else
            ' Without IncAre, only cut and fill volumes are summed, and every area field stays
            ' zero.
            For Tri As Int32 = 0 To BasLst.Count - 1
                ActDif = BasLst(Tri).Volume(CmpLst(Tri))
                If ActDif < 0 Then
                    Volumes.CutVol += Math.Abs(ActDif)
                ElseIf ActDif > 0 Then
                    Volumes.FilVol += Math.Abs(ActDif)
                End If
            Next
        End If
        ' In the area branch, each triangle whose difference is zero, negative or positive lands
        ' in exactly one of the three areas, so TotAre matches FltAre up to rounding. In the other
        ' branch it is zero.
        Volumes.TotAre = Volumes.CutAre + Volumes.FilAre + Volumes.NonAre
        ' ValRes is set to True once the loops complete.
        Volumes.ValRes = True
    End Function

    '''<summary>Returns a list of segments which will form a Voronoi defined by a list of Triangles TriLst.</summary>
    '''<param name="TriLst">Triangles List</param>
    '''<param name="TolDec">Tolerance Decimals</param>
    '''<remarks>Vertices of Triangles should be sorted in counter-clockwise order.</remarks>
    Public Function Voronoi(TriLst As List(Of Triangle), Optional TolDec As Int32 = 8) As List(Of Segment)
        '------------------------------------------------------------------------------------------------
        Dim BegTim As DateTime = Now
        ' Shows progress with the triangle count and yields so the editor can refresh before the
        ' analysis.
        SupGenEditor.EchoString(SupGenEditor.ActEdt, "DS> Analyzing (" & TriLst.Count & ") Triangles ... ", False)
        SupGenSystem.DoEvents()
        '------------------------------------------------------------------------------------------------
        Dim Op1, Op2, Op3 As Int32
        Dim I1, I2, I3 As Point3d
        '------------------------------------------------------------------------------------------------
        Voronoi = New List(Of Segment)
        '------------------------------------------------------------------------------------------------
        Dim BndLst As List(Of Point3d)
        ' The outer boundary is rebuilt from edges used by only one triangle and joined into a
        ' point chain. Only the first chain from JoinVectors is used, and it is turned clockwise
        ' for the later Encloses tests.
        Dim BndSegs As List(Of Segment) = GetEdges(TriLst, False)
        BndLst = SegmentList.JoinVectors(BndSegs)(0)
        If Not SupGenPoint3d.Clockwise(BndLst) Then BndLst.Reverse()
        Dim VerSegs As New List(Of Segment)
        Dim ICentr As New List(Of Point3d)
        For Each MyTri As Triangle In TriLst
            ' Each triangle is made counterclockwise so that PointLeft and PointRight land on
            ' consistent sides of every edge.
            If MyTri.Clockwise Then MyTri.Reverse()
            ' LenA, LenB and LenC are half the edge lengths. They go with 0.5 to PointLeft and
            ' PointRight, which give A1/A2, B1/B2 and C1/C2 as point pairs across edges AB, BC and
            ' CA.
            Dim LenA As Double = SupExtMath.Distance(MyTri.PointA, MyTri.PointB, False) * 0.5
            Dim LenB As Double = SupExtMath.Distance(MyTri.PointB, MyTri.PointC, False) * 0.5
            Dim LenC As Double = SupExtMath.Distance(MyTri.PointC, MyTri.PointA, False) * 0.5
            Dim A1 As Point3d = SupGenPoint3d.PointLeft(MyTri.PointA, MyTri.PointB, LenA, 0.5)
            Dim A2 As Point3d = SupGenPoint3d.PointRight(MyTri.PointA, MyTri.PointB, LenA, 0.5)
            Dim B1 As Point3d = SupGenPoint3d.PointLeft(MyTri.PointB, MyTri.PointC, LenB, 0.5)
            Dim B2 As Point3d = SupGenPoint3d.PointRight(MyTri.PointB, MyTri.PointC, LenB, 0.5)
            Dim C1 As Point3d = SupGenPoint3d.PointLeft(MyTri.PointC, MyTri.PointA, LenC, 0.5)
            Dim C2 As Point3d = SupGenPoint3d.PointRight(MyTri.PointC, MyTri.PointA, LenC, 0.5)
            ' The three lines through those pairs are intersected two at a time, giving I1, I2 and
            ' I3.
            Op1 = SupExtMath.PntIntDirDir(A2, A1, B2, B1, I1)
            Op2 = SupExtMath.PntIntDirDir(B2, B1, C2, C1, I2)
            Op3 = SupExtMath.PntIntDirDir(C2, C1, A2, A1, I3)
            ' The three intersections must agree when rounded to TolDec decimals. Only then is the
            ' common point kept in ICentr and the three lines kept in VerSegs; a triangle whose
            ' intersections disagree adds nothing.
            If SupGenPoint3d.Rounded(I1, TolDec).Equals(SupGenPoint3d.Rounded(I2, TolDec)) AndAlso
              SupGenPoint3d.Rounded(I2, TolDec).Equals(SupGenPoint3d.Rounded(I3, TolDec)) Then
                SupGenPoint3d.CheckAdd(ICentr, I1)
                SegmentList.CheckAdd(VerSegs, New Segment(A2, A1))
                SegmentList.CheckAdd(VerSegs, New Segment(B2, B1))
                SegmentList.CheckAdd(VerSegs, New Segment(C2, C1))
            End If
        Next
        Dim BAzi As Double = 0
        ' For each stored line, centers are matched by direction from the line's midpoint. A
        ' center whose azimuth equals the azimuth toward BegPnt goes into BegLst, and one matching
        ' EndPnt goes into EndLst.
        For Each MySeg As Segment In VerSegs
            Dim BegAzi As Double
            Dim EndAzi As Double
            Dim BegLst As List(Of Point3d)
            Dim EndLst As List(Of Point3d)
            BegLst = New List(Of Point3d)
            EndLst = New List(Of Point3d)
            Dim MyMid As Point3d = MySeg.MidPnt
            ' Azimuths are rounded to TolDec decimals before the exact Equals comparison, so tiny
            ' floating differences do not split matching directions.
            BegAzi = MyMid.Azimuth(MySeg.BegPnt)
            BegAzi = SupGenDouble.RoundTo(BegAzi, TolDec)
            EndAzi = MyMid.Azimuth(MySeg.EndPnt)
            EndAzi = SupGenDouble.RoundTo(EndAzi, TolDec)
            For Each MyPnt As Point3d In ICentr
                BAzi = MyMid.Azimuth(MyPnt)
                BAzi = SupGenDouble.RoundTo(BAzi, TolDec)
                If BAzi.Equals(BegAzi) Then
                    BegLst.Add(MyPnt)
                ElseIf BAzi.Equals(EndAzi) Then
                    EndLst.Add(MyPnt)
                End If
            Next
            ' One center on each side gives an edge between them. Two on the same side are sorted
            ' by distance from the midpoint and joined. A single center is joined to the midpoint
            ' only if it lies inside BndLst, and that edge gets -1 as its last argument. Any other
            ' combination adds nothing.
            If BegLst.Count = 1 AndAlso EndLst.Count = 1 Then
                Voronoi.Add(New Segment(BegLst(0), EndLst(0), 0, 0))
            ElseIf BegLst.Count = 2 And EndLst.Count = 0 Then
                SupGenPoint3d.SortByDist(BegLst, MyMid)
                Voronoi.Add(New Segment(BegLst(0), BegLst(1), 0, 0))
            ElseIf BegLst.Count = 0 And EndLst.Count = 2 Then
                SupGenPoint3d.SortByDist(EndLst, MyMid)
                Voronoi.Add(New Segment(EndLst(0), EndLst(1), 0, 0))
            ElseIf BegLst.Count = 1 And EndLst.Count = 0 Then
                If SupGenPoint3d.Encloses(BndLst, BegLst(0)) Then
                    Voronoi.Add(New Segment(BegLst(0), MyMid, 0, -1))
                End If
            ElseIf BegLst.Count = 0 And EndLst.Count = 1 Then
                If SupGenPoint3d.Encloses(BndLst, EndLst(0)) Then
                    Voronoi.Add(New Segment(EndLst(0), MyMid, 0, -1))
                End If
            End If
        Next
        '------------------------------------------------------------------------------------------------
        SupGenEditor.EchoString(SupGenEditor.ActEdt, "DS> Analyzing (" & TriLst.Count & ") Triangles ... " & Now.Subtract(BegTim).TotalSeconds.ToString("0.0000 Seconds"), True)
        ' Shows the elapsed seconds and yields again before returning the segments.
        SupGenSystem.DoEvents()
        '------------------------------------------------------------------------------------------------
    End Function

    '''<summary>Writes list of Triangles TriLst to file FilNam in LandXML format.</summary>
    '''<param name="TriLst">Triangles List</param>
    '''<param name="FilNam">LandXML File path.</param>
    '''<param name="DesStr">Description</param>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
    Public Function WriteXML(TriLst As List(Of Triangle), FilNam As String, Optional DesStr As String = "") As Boolean
        '-------------------------------------------------------------------------------------------------------
        Using SrtLst As New SortedPointList
            '---------------------------------------------------------------------------------------------------
            Dim Ia, Ib, Ic As Int32
            '---------------------------------------------------------------------------------------------------
            For Each MyTri As Triangle In TriLst
                ' Every vertex of every triangle goes into the SortedPointList. Audit runs before
                ' any index is read, and the ids written below are positions in that list.
                SrtLst.Add(MyTri.PointA)
                SrtLst.Add(MyTri.PointB)
                SrtLst.Add(MyTri.PointC)
            Next
            SrtLst.Audit()
            '------------------------------------------------------------------------------------------
            Dim InsUni As Int32 = SupGenEditor.InsUnits(SupGenEditor.ActEdt)
            ' False overwrites an existing file rather than appending. Text is written as UTF-8.
            Using MyWrt As New StreamWriter(FilNam, False, New Text.UTF8Encoding(False))
                With MyWrt
                    '------------------------------------------------------------------------------------------
                    ' Write LandXML Header >
                    .WriteLine("<?xml version='1.0'?>")
                    '------------------------------------------------------------------------------------------
                    ' Note apparently not all LandXML attributes are required. They are as follows:
                    ' metric(yes/no) & version(string) & language(string) & date(yyyy-mm-dd) & time(hh:mm:ss) 
                    ' Record one of the above that is required if attribute not supplied the other six are required.
                    ' Note angularUnit="decimal degrees" is required for Surfaces.Definition.Pnts.P.
                    ' Note with Google Earth Import tool date & time attributes are required.
                    .WriteLine("<LandXML xmlns='http://www.landxml.org/schema/LandXML-1.2' xmlns:xsi='http://www.w3.org/2001/XMLSchema-instance' " &
                      "xsi:schemaLocation='http://www.landxml.org/schema/LandXML-1.2 http://www.landxml.org/schema/LandXML-1.2/LandXML-1.2.xsd' " &
                      "date='2020-06-29' time='18:14:22' version='1.2' language='English' readOnly='false'>")
                    '------------------------------------------------------------------------------------------
                    ' Write Project Name >
                    .WriteLine("  <Project name='" & System.Security.SecurityElement.Escape(Path.GetFileNameWithoutExtension(FilNam)) & "'/>")
                    '------------------------------------------------------------------------------------------
                    ' Write Units >
                    If InsUni > 0 Then
                        ' A positive unit code opens a Units element, but only codes 2 and 6 write
                        ' an Imperial or Metric entry. Any other positive code leaves the element
                        ' empty, and zero or below omits it.
                        .WriteLine("  <Units>")
                        Select Case InsUni
                            Case 2 '=Feet'
                                .WriteLine(StrDup(4, " ") & "<Imperial linearUnit='foot' " &
                                  "areaUnit='squareFoot' volumeUnit='cubicYard' angularUnit='decimal degrees' " &
                                  "directionUnit='decimal degrees' temperatureUnit='fahrenheit' pressureUnit='inHG'/>")
                            Case 6 '=Meters'
                                .WriteLine(StrDup(4, " ") & "<Metric linearUnit='meter' " &
                                  "areaUnit='squareMeter' volumeUnit='cubicMeter' angularUnit='decimal degrees' " &
                                  "directionUnit='decimal degrees' temperatureUnit='fahrenheit' pressureUnit='inHG'/>")
                        End Select
                        .WriteLine("  </Units>")
                    End If
                    '------------------------------------------------------------------------------------------
                    ' Write Application (Optional) >
                    .WriteLine("  <Application name='ZalvaVio' version='" & My.Application.Info.Version.ToString &
                      "' manufacturer='AlreMex LLC' manufacturerURL='www.alremex.com'/>")
                    '------------------------------------------------------------------------------------------
                    ' Write Surface (Optional) >
                    .WriteLine("  <Surfaces>")
                    ' The name and description are escaped with SecurityElement.Escape so
                    ' characters such as & and < cannot break the XML.
                    .WriteLine("    <Surface name=" & SupGenStrings.InQuotes(System.Security.SecurityElement.Escape(Path.GetFileNameWithoutExtension(FilNam)), """") &
                      " desc=" & SupGenStrings.InQuotes(System.Security.SecurityElement.Escape(DesStr), """") & ">")
                    .WriteLine("      <Definition surfType=" & SupGenStrings.InQuotes("TIN", """") & ">")
                    '-------------------------------------------------------------------------------------
                    .WriteLine("        <Pnts>")
                    ' Each point is written with its list position as id and its coordinates in Y,
                    ' X, Z order. The invariant culture keeps a period as the decimal mark, and
                    ' the single quotes in the template become double quotes.
                    For Pa As Long = 0 To SrtLst.Count - 1
                        .WriteLine(String.Format(System.Globalization.CultureInfo.InvariantCulture, "          <P id='{0}'>{1} {2} {3}</P>".Replace("'", """"),
                                   Pa, SrtLst(Pa).Y, SrtLst(Pa).X, SrtLst(Pa).Z))
                    Next
                    .WriteLine("        </Pnts>")
                    '-------------------------------------------------------------------------------------
                    .WriteLine("        <Faces>")
                    For Each MyTri As Triangle In TriLst
                        ' Each face looks up its three vertices in the same sorted list, so the
                        ' face numbers refer to the point ids written above.
                        Ia = SrtLst.IndexOf(MyTri.PointA)
                        Ib = SrtLst.IndexOf(MyTri.PointB)
                        Ic = SrtLst.IndexOf(MyTri.PointC)
                        .WriteLine(String.Format("          <F>{0} {1} {2}</F>", Ia, Ib, Ic))
                    Next
                    .WriteLine("        </Faces>")
                    '-------------------------------------------------------------------------------------
                    .WriteLine("      </Definition>")
                    .WriteLine("    </Surface>")
                    .WriteLine("  </Surfaces>")
                    '------------------------------------------------------------------------------------------
                    .WriteLine("</LandXML>")
                    .Close()
                End With
            End Using
        End Using
        '--------------------------------------------------------------------------------------------
        ' Las Lineas >
        '--------------------------------------------------------------------------------------------
        Return True
        '--------------------------------------------------------------------------------------------
    End Function

End Module
