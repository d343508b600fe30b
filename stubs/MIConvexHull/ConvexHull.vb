' Stand-in for the convex hull library that ZalvaVio names MIConvexHull (not served here), with
' only the types and members that ZalvaVio calls. ConvexHull.Create builds the real convex hull of
' 3D points by adding one point at a time: each point that lies outside the hull so far replaces
' the faces it sees by a fan of triangles from the point to the edge of what it sees. Every face is
' a triangle, its vertices counterclockwise as seen from outside (its normal points outward).
' A point no farther than the tolerance outside every face of the hull so far is on or in it and
' is left out; a point that became a vertex before the corners around it and so lies in the middle
' of a flat side or on an edge is left out afterwards (the hull is built again without it). So the
' vertices are the corners of the hull, and a flat side of several corners is split in triangles.
Namespace MIConvexHull

    ''' <summary>A point of the hull: the coordinate array given for it.</summary>
    Public Class DefaultVertex
        Public Property Position As Double()
    End Class

    ''' <summary>A triangle of the hull.</summary>
    Public Class DefaultConvexFace(Of TVertex)
        ''' <summary>The three corners, counterclockwise as seen from outside the hull.</summary>
        Public Property Vertices As TVertex()
    End Class

    Public Class ConvexHull

        Private ReadOnly FacLst As List(Of DefaultConvexFace(Of DefaultVertex))

        Private Sub New(facLst As List(Of DefaultConvexFace(Of DefaultVertex)))
            Me.FacLst = facLst
        End Sub

        Public ReadOnly Property Faces As IEnumerable(Of DefaultConvexFace(Of DefaultVertex))
            Get
                Return FacLst
            End Get
        End Property

        ' A face while the hull is built: corner indices a, b, c (counterclockwise from outside)
        ' and its plane, unit normal N with N . x = Off on it.
        Private Class HulTri
            Friend A, B, C As Integer
            Friend N As Double()
            Friend Off As Double
            Friend Gone As Boolean
        End Class

        ''' <summary>
        ''' The convex hull of 3D points, each an array of three coordinates. A point whose distance
        ''' from a face's plane is at most the tolerance (raised to a billionth of a millionth of the
        ''' points' size where that is more) counts as on the plane. Fails with an ArgumentException
        ''' for fewer than four points or points that all lie in one plane.
        ''' </summary>
        Public Shared Function Create(data As IList(Of Double()), Optional tolerance As Double = 0.0000000001) As ConvexHull
            If data Is Nothing OrElse data.Count < 4 Then Throw New ArgumentException("A 3D convex hull needs at least four points.", NameOf(data))
            For Each pntArr In data
                If pntArr Is Nothing OrElse pntArr.Length <> 3 Then Throw New ArgumentException("Each point must have three coordinates.", NameOf(data))
            Next
            Dim pntCnt As Integer = data.Count
            Dim sizMax As Double = data.Max(Function(p) Math.Max(Math.Abs(p(0)), Math.Max(Math.Abs(p(1)), Math.Abs(p(2)))))
            Dim tolDis As Double = Math.Max(tolerance, sizMax * 0.000000000000001)

            ' A vertex whose faces all lie in one or two planes is no corner: it sits in a flat side
            ' or on an edge. Such vertices are left out and the hull built again, until none is left.
            Dim useIdx As New List(Of Integer)(Enumerable.Range(0, pntCnt))
            Dim facLst As List(Of HulTri)
            Do
                facLst = Build(data, useIdx, tolDis)
                Dim vtxFac As New Dictionary(Of Integer, List(Of HulTri))
                For Each hulFac In facLst
                    For Each vtxIdx In {hulFac.A, hulFac.B, hulFac.C}
                        If Not vtxFac.ContainsKey(vtxIdx) Then vtxFac(vtxIdx) = New List(Of HulTri)
                        vtxFac(vtxIdx).Add(hulFac)
                    Next
                Next
                Dim flaVtx As New HashSet(Of Integer)
                For Each vtxPar In vtxFac
                    ' One face for each plane among the vertex's faces.
                    Dim plnFac As New List(Of HulTri)
                    For Each hulFac In vtxPar.Value
                        Dim facPnt As Integer() = {hulFac.A, hulFac.B, hulFac.C}
                        If Not plnFac.Any(Function(f) facPnt.All(Function(i) Math.Abs(Dist(f, data(i))) <= tolDis)) Then plnFac.Add(hulFac)
                    Next
                    If plnFac.Count <= 2 Then flaVtx.Add(vtxPar.Key)
                Next
                If flaVtx.Count = 0 Then Exit Do
                useIdx.RemoveAll(Function(i) flaVtx.Contains(i))
            Loop

            Dim vtxLst(pntCnt - 1) As DefaultVertex
            Dim Vtx = Function(i As Integer)
                          If vtxLst(i) Is Nothing Then vtxLst(i) = New DefaultVertex With {.Position = data(i)}
                          Return vtxLst(i)
                      End Function
            Dim outLst As New List(Of DefaultConvexFace(Of DefaultVertex))
            For Each hulFac In facLst
                outLst.Add(New DefaultConvexFace(Of DefaultVertex) With {.Vertices = {Vtx(hulFac.A), Vtx(hulFac.B), Vtx(hulFac.C)}})
            Next
            Return New ConvexHull(outLst)
        End Function

        ''' <summary>The hull faces of the points of the given indices, added one at a time.</summary>
        Private Shared Function Build(data As IList(Of Double()), useIdx As List(Of Integer), tolDis As Double) As List(Of HulTri)
            Dim pntCnt As Integer = data.Count

            ' The first tetrahedron: the point lowest in X (then Y, then Z), the point farthest from
            ' it, the point farthest from their line and the point farthest from the plane of those
            ' three.
            Dim idx0 As Integer = useIdx.OrderBy(Function(i) data(i)(0)).ThenBy(Function(i) data(i)(1)).ThenBy(Function(i) data(i)(2)).First
            Dim idx1 As Integer = ArgMax(useIdx, Function(i) Length(Minus(data(i), data(idx0))))
            If Length(Minus(data(idx1), data(idx0))) <= tolDis Then Throw New ArgumentException("The points all lie at one place.", NameOf(data))
            Dim linDir As Double() = Minus(data(idx1), data(idx0))
            Dim idx2 As Integer = ArgMax(useIdx, Function(i) Length(Cross(linDir, Minus(data(i), data(idx0)))) / Length(linDir))
            If Length(Cross(linDir, Minus(data(idx2), data(idx0)))) / Length(linDir) <= tolDis Then Throw New ArgumentException("The points all lie on one line.", NameOf(data))
            Dim basFac As HulTri = MakeFace(data, idx0, idx1, idx2)
            Dim idx3 As Integer = ArgMax(useIdx, Function(i) Math.Abs(Dist(basFac, data(i))))
            If Math.Abs(Dist(basFac, data(idx3))) <= tolDis Then Throw New ArgumentException("The points all lie in one plane.", NameOf(data))

            ' The base is turned so that the fourth point is behind it, then the three sides follow
            ' the base's edges backward.
            If Dist(basFac, data(idx3)) > 0 Then basFac = MakeFace(data, idx0, idx2, idx1)
            Dim facLst As New List(Of HulTri) From {basFac}
            facLst.Add(MakeFace(data, basFac.B, basFac.A, idx3))
            facLst.Add(MakeFace(data, basFac.C, basFac.B, idx3))
            facLst.Add(MakeFace(data, basFac.A, basFac.C, idx3))

            ' Each directed edge (from, to) of a face, keyed from * count + to, gives its face.
            Dim edgFac As New Dictionary(Of Long, HulTri)
            For Each hulFac In facLst
                AddEdges(edgFac, hulFac, pntCnt)
            Next

            ' The other points go from the farthest from the tetrahedron's center inward, so that
            ' corners mostly come before the points of the sides between them.
            Dim cenPnt As Double() = {0.0, 0.0, 0.0}
            For Each tetIdx In {idx0, idx1, idx2, idx3}
                For k As Integer = 0 To 2
                    cenPnt(k) += data(tetIdx)(k) / 4.0
                Next
            Next
            For Each pntIdx As Integer In useIdx.OrderByDescending(Function(i) Length(Minus(data(i), cenPnt))).ToList
                If pntIdx = idx0 OrElse pntIdx = idx1 OrElse pntIdx = idx2 OrElse pntIdx = idx3 Then Continue For
                Dim pntPos As Double() = data(pntIdx)
                Dim visLst As List(Of HulTri) = facLst.Where(Function(f) Dist(f, pntPos) > tolDis).ToList
                If visLst.Count = 0 Then Continue For
                ' The horizon: edges of seen faces whose face on the other side is not seen.
                Dim visSet As New HashSet(Of HulTri)(visLst)
                Dim horEdg As New List(Of Integer())
                For Each visFac In visLst
                    For Each facEdg In Edges(visFac)
                        Dim nbrFac As HulTri = edgFac(CLng(facEdg(1)) * pntCnt + facEdg(0))
                        If Not visSet.Contains(nbrFac) Then horEdg.Add(facEdg)
                    Next
                Next
                For Each visFac In visLst
                    visFac.Gone = True
                    For Each facEdg In Edges(visFac)
                        edgFac.Remove(CLng(facEdg(0)) * pntCnt + facEdg(1))
                    Next
                Next
                facLst.RemoveAll(Function(f) f.Gone)
                For Each facEdg In horEdg
                    Dim newFac As HulTri = MakeFace(data, facEdg(0), facEdg(1), pntIdx)
                    facLst.Add(newFac)
                    AddEdges(edgFac, newFac, pntCnt)
                Next
            Next
            Return facLst
        End Function

        Private Shared Function MakeFace(data As IList(Of Double()), a As Integer, b As Integer, c As Integer) As HulTri
            Dim nrmVec As Double() = Cross(Minus(data(b), data(a)), Minus(data(c), data(a)))
            Dim nrmLen As Double = Length(nrmVec)
            If nrmLen > 0 Then nrmVec = {nrmVec(0) / nrmLen, nrmVec(1) / nrmLen, nrmVec(2) / nrmLen}
            Return New HulTri With {.A = a, .B = b, .C = c, .N = nrmVec, .Off = Dot(nrmVec, data(a))}
        End Function

        Private Shared Function Edges(hulFac As HulTri) As Integer()()
            Return {New Integer() {hulFac.A, hulFac.B}, New Integer() {hulFac.B, hulFac.C}, New Integer() {hulFac.C, hulFac.A}}
        End Function

        Private Shared Sub AddEdges(edgFac As Dictionary(Of Long, HulTri), hulFac As HulTri, pntCnt As Integer)
            For Each facEdg In Edges(hulFac)
                edgFac(CLng(facEdg(0)) * pntCnt + facEdg(1)) = hulFac
            Next
        End Sub

        ''' <summary>The signed distance of a point from a face's plane, positive outside.</summary>
        Private Shared Function Dist(hulFac As HulTri, pntPos As Double()) As Double
            Return Dot(hulFac.N, pntPos) - hulFac.Off
        End Function

        ''' <summary>The index, of those given, whose value is greatest (the first of equals).</summary>
        Private Shared Function ArgMax(useIdx As List(Of Integer), valFun As Func(Of Integer, Double)) As Integer
            Dim maxIdx As Integer = useIdx(0), maxVal As Double = valFun(useIdx(0))
            For Each i In useIdx
                Dim curVal As Double = valFun(i)
                If curVal > maxVal Then maxIdx = i : maxVal = curVal
            Next
            Return maxIdx
        End Function

        Private Shared Function Minus(p As Double(), q As Double()) As Double()
            Return {p(0) - q(0), p(1) - q(1), p(2) - q(2)}
        End Function

        Private Shared Function Cross(u As Double(), v As Double()) As Double()
            Return {u(1) * v(2) - u(2) * v(1), u(2) * v(0) - u(0) * v(2), u(0) * v(1) - u(1) * v(0)}
        End Function

        Private Shared Function Dot(u As Double(), v As Double()) As Double
            Return u(0) * v(0) + u(1) * v(1) + u(2) * v(2)
        End Function

        Private Shared Function Length(u As Double()) As Double
            Return Math.Sqrt(Dot(u, u))
        End Function

    End Class

End Namespace
