' Stand-in for the host's synchronous command call (the editor's Command: a command line run at once,
' its answers after the name) and, in the stand-in's own machinery (namespace CadHost), the host's
' FILLET and -BOUNDARY commands that the plug-in runs through it. Arcs and circles are traced by
' BOUNDARY as fine chords (64 to the full circle).
Imports System.Globalization
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices

Namespace Bricscad.EditorInput
  Partial Public Class Editor
    ''' <summary>
    ''' Runs a command line at once: the command's name, then its answers (an object by its handle, a
    ''' point as x,y,z, other values as text; "" is Enter). OK when it ends, Error when it fails or the
    ''' host knows no such command.
    ''' </summary>
    Public Function Command(ParamArray parameter() As Object) As PromptStatus
      Dim words As IEnumerable(Of String) = parameter.Select(Function(o) If(TypeOf o Is ObjectId, CType(o, ObjectId).Handle.ToString,
        If(TypeOf o Is Point3d, CType(o, Point3d).Serialize, Convert.ToString(o, CultureInfo.InvariantCulture))))
      Dim failed As Boolean = False
      Dim onFail As CommandEventHandler = Sub(s, e) failed = True
      AddHandler _doc.CommandFailed, onFail
      Try
        Dim ran As Boolean = CadHost.Host.RunCommand(String.Join(" ", words).Trim)
        Return If(ran AndAlso Not failed, PromptStatus.OK, PromptStatus.Error)
      Finally
        RemoveHandler _doc.CommandFailed, onFail
      End Try
    End Function
  End Class
End Namespace

Namespace CadHost

  Partial Public NotInheritable Class Host
    Shared Sub New()
      _hostCommands.Add("FILLET", AddressOf Fillet)
      _hostCommands.Add("BOUNDARY", AddressOf Boundary)
    End Sub

    ''' <summary>The object of a handle given as an answer, opened for write.</summary>
    Private Shared Function Picked(tr As Transaction, db As Database, hnd As String) As DBObject
      Dim id As ObjectId = ObjectId.Null
      If Not db.TryGetObjectId(Convert.ToInt64(hnd, 16), id) Then Throw New ArgumentException("No object of handle " & hnd)
      Return tr.GetObject(id, OpenMode.ForWrite)
    End Function

    ''' <summary>
    ''' FILLET with the radius of FILLETRAD: "P" and a polyline rounds each corner between two straight
    ''' segments; two lines are trimmed or extended to the arc made between them (none at radius 0).
    ''' </summary>
    Private Shared Sub Fillet(doc As Document, words As Queue(Of String))
      Dim rad As Double = CDbl(Application.GetSystemVariable("FILLETRAD"))
      Dim db As Database = doc.Database
      Dim first As String = Answer(words)
      Using tr As Transaction = db.TransactionManager.StartTransaction
        If first.Equals("P", StringComparison.OrdinalIgnoreCase) Then
          Dim pl As Polyline = TryCast(Picked(tr, db, Answer(words)), Polyline)
          If pl Is Nothing Then Throw New ArgumentException("Object selected is not a 2D polyline.")
          doc.Editor.WriteMessage(vbLf & FilletPolyline(pl, rad) & " lines were filleted" & vbLf)
        Else
          Dim l1 As Line = TryCast(Picked(tr, db, first), Line), l2 As Line = TryCast(Picked(tr, db, Answer(words)), Line)
          If l1 Is Nothing OrElse l2 Is Nothing Then Throw New ArgumentException("The stand-in fillets two lines or a polyline.")
          Dim arc As Arc = FilletLines(l1, l2, rad)
          If arc IsNot Nothing Then
            arc.SetDatabaseDefaults(db)
            CType(tr.GetObject(db.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(arc)
            tr.AddNewlyCreatedDBObject(arc, True)
          End If
        End If
        tr.Commit()
      End Using
    End Sub

    ''' <summary>The distance from the corner to the tangent points of a fillet of radius r between the directions u1, u2 leaving it; NaN when they are in line.</summary>
    Private Shared Function Tangent(u1 As Vector3d, u2 As Vector3d, r As Double) As Double
      Dim half As Double = u1.GetAngleTo(u2) / 2
      If half < 0.000000001 OrElse half > Math.PI / 2 - 0.000000001 Then Return Double.NaN
      Return r / Math.Tan(half)
    End Function

    ''' <summary>Trims or extends two lines in plan to the fillet arc of radius r; the sides away from their crossing are kept.</summary>
    Private Shared Function FilletLines(l1 As Line, l2 As Line, r As Double) As Arc
      Dim z As Double = l1.StartPoint.Z
      If {l1.EndPoint, l2.StartPoint, l2.EndPoint}.Any(Function(p) Math.Abs(p.Z - z) > 0.000000001) Then Throw New InvalidOperationException("The stand-in fillets lines in one plan (XY) plane only.")
      Dim d1 As Vector3d = l1.EndPoint - l1.StartPoint, d2 As Vector3d = l2.EndPoint - l2.StartPoint
      Dim den As Double = d1.X * d2.Y - d1.Y * d2.X
      If Math.Abs(den) < 0.000000001 * d1.Length * d2.Length Then Throw New InvalidOperationException("Lines are parallel")
      Dim w As Vector3d = l2.StartPoint - l1.StartPoint
      Dim x As Point3d = l1.StartPoint + d1 * ((w.X * d2.Y - w.Y * d2.X) / den)
      Dim far1 As Boolean = l1.EndPoint.DistanceTo(x) >= l1.StartPoint.DistanceTo(x), far2 As Boolean = l2.EndPoint.DistanceTo(x) >= l2.StartPoint.DistanceTo(x)
      Dim e1 As Point3d = If(far1, l1.EndPoint, l1.StartPoint), e2 As Point3d = If(far2, l2.EndPoint, l2.StartPoint)
      Dim u1 As Vector3d = (e1 - x).GetNormal, u2 As Vector3d = (e2 - x).GetNormal
      Dim t As Double = If(r = 0, 0, Tangent(u1, u2, r))
      If Double.IsNaN(t) Then Throw New InvalidOperationException("Lines are parallel")
      If t > e1.DistanceTo(x) OrElse t > e2.DistanceTo(x) Then Throw New InvalidOperationException("Radius is too large")
      Dim t1 As Point3d = x + u1 * t, t2 As Point3d = x + u2 * t
      If far1 Then l1.StartPoint = t1 Else l1.EndPoint = t1
      If far2 Then l2.StartPoint = t2 Else l2.EndPoint = t2
      If r = 0 Then Return Nothing
      Dim c As Point3d = x + (u1 + u2).GetNormal * Math.Sqrt(r * r + t * t)
      Dim a1 As Double = Math.Atan2(t1.Y - c.Y, t1.X - c.X), a2 As Double = Math.Atan2(t2.Y - c.Y, t2.X - c.X)
      Dim sweep As Double = a2 - a1
      While sweep < 0 : sweep += 2 * Math.PI : End While
      Return If(sweep < Math.PI, New Arc(c, r, a1, a2), New Arc(c, r, a2, a1))
    End Function

    ''' <summary>Rounds each vertex of the polyline between two straight segments long enough for the radius; the count rounded.</summary>
    Private Shared Function FilletPolyline(pl As Polyline, r As Double) As Integer
      Dim n As Integer = pl.NumberOfVertices, cnt As Integer = 0
      Dim pts As New List(Of Point2d), blg As New List(Of Double)
      For i As Integer = 0 To n - 1
        Dim v As Point2d = pl.GetPoint2dAt(i)
        Dim hasBoth As Boolean = pl.Closed OrElse (i > 0 AndAlso i < n - 1)
        Dim ip As Integer = (i - 1 + n) Mod n, inx As Integer = (i + 1) Mod n
        If hasBoth AndAlso r > 0 AndAlso n > 2 AndAlso pl.GetBulgeAt(ip) = 0 AndAlso pl.GetBulgeAt(i) = 0 Then
          Dim p0 As Point2d = pl.GetPoint2dAt(ip), p2 As Point2d = pl.GetPoint2dAt(inx)
          Dim u1 As New Vector3d(p0.X - v.X, p0.Y - v.Y, 0), u2 As New Vector3d(p2.X - v.X, p2.Y - v.Y, 0)
          Dim t As Double = Tangent(u1.GetNormal, u2.GetNormal, r)
          If Not Double.IsNaN(t) AndAlso t <= u1.Length AndAlso t <= u2.Length Then
            Dim turn As Double = Math.Sign((v.X - p0.X) * (p2.Y - v.Y) - (v.Y - p0.Y) * (p2.X - v.X))
            Dim sweep As Double = Math.PI - u1.GetAngleTo(u2)
            Dim t1 As Point3d = Flat(v) + u1.GetNormal * t, t2 As Point3d = Flat(v) + u2.GetNormal * t
            pts.Add(New Point2d(t1.X, t1.Y)) : blg.Add(turn * Math.Tan(sweep / 4))
            pts.Add(New Point2d(t2.X, t2.Y)) : blg.Add(0)
            cnt += 1
            Continue For
          End If
        End If
        pts.Add(v) : blg.Add(pl.GetBulgeAt(i))
      Next
      For i As Integer = n - 1 To 0 Step -1
        pl.RemoveVertexAt(i)
      Next
      For i As Integer = 0 To pts.Count - 1
        pl.AddVertexAt(i, pts(i), blg(i), 0, 0)
      Next
      Return cnt
    End Function

    ''' <summary>A closed loop of the drawing's plan graph: its points, signed area (+ counter-clockwise) and the connected part it belongs to.</summary>
    Private Class BoundaryLoop
      Public Points As New List(Of Point3d)
      Public Area As Double
      Public Part As Integer
      Public Function Holds(p As Point3d) As Boolean
        Dim ins As Boolean = False
        For i As Integer = 0 To Points.Count - 1
          Dim a As Point3d = Points(i), b As Point3d = Points((i + 1) Mod Points.Count)
          If (a.Y > p.Y) <> (b.Y > p.Y) AndAlso p.X < a.X + (p.Y - a.Y) * (b.X - a.X) / (b.Y - a.Y) Then ins = Not ins
        Next
        Return ins
      End Function
    End Class

    ''' <summary>
    ''' -BOUNDARY: for each internal point given (until Enter), a closed polyline along the smallest loop
    ''' of the current space's lines, arcs, circles and polylines around it, and one along the outline of
    ''' each island (a connected group of them) lying straight inside that loop.
    ''' </summary>
    Private Shared Sub Boundary(doc As Document, words As Queue(Of String))
      Dim db As Database = doc.Database
      Dim cnt As Integer = 0
      Using tr As Transaction = db.TransactionManager.StartTransaction
        Dim spc As BlockTableRecord = tr.GetObject(db.CurrentSpaceId, OpenMode.ForWrite)
        Dim loops As List(Of BoundaryLoop) = Nothing
        Do
          Dim ans As String = Answer(words)
          If ans = "" Then Exit Do
          Dim p3 As Point3d = Point3d.Parse(ans), p As New Point3d(p3.X, p3.Y, 0)
          If loops Is Nothing Then loops = TraceLoops(spc)
          Dim outer As BoundaryLoop = loops.Where(Function(l) l.Area > 0 AndAlso l.Holds(p)).OrderBy(Function(l) l.Area).FirstOrDefault
          If outer Is Nothing Then doc.Editor.WriteMessage(vbLf & "Valid hatch boundary not found.") : Continue Do
          Dim isl As List(Of BoundaryLoop) = loops.Where(Function(l) l.Area < 0 AndAlso l.Part <> outer.Part AndAlso outer.Holds(l.Points(0)) AndAlso Not l.Holds(p)).ToList
          For Each lp As BoundaryLoop In {outer}.Concat(isl.Where(Function(l) Not isl.Any(Function(o) o IsNot l AndAlso o.Holds(l.Points(0)))))
            Dim pl As New Polyline
            pl.SetDatabaseDefaults(db)
            For Each v As Point3d In lp.Points
              pl.AddVertexAt(pl.NumberOfVertices, New Point2d(v.X, v.Y), 0, 0, 0)
            Next
            pl.Closed = True : pl.Elevation = p3.Z
            spc.AppendEntity(pl)
            tr.AddNewlyCreatedDBObject(pl, True)
            cnt += 1
          Next
        Loop
        tr.Commit()
      End Using
      doc.Editor.WriteMessage(vbLf & "BOUNDARY created " & cnt & " polyline" & If(cnt = 1, "", "s") & vbLf)
    End Sub

    ''' <summary>The plan pieces (chords for arcs) of the space's lines, arcs, circles and polylines.</summary>
    Private Shared Function Pieces(spc As BlockTableRecord) As List(Of Point3d())
      Dim segs As New List(Of Point3d())
      For Each id As ObjectId In spc
        If id.IsErased Then Continue For
        Dim ent As DBObject = id.Slot.Obj, run As New List(Of Point3d)
        If TypeOf ent Is Line Then
          Dim l As Line = ent : segs.Add({New Point3d(l.StartPoint.X, l.StartPoint.Y, 0), New Point3d(l.EndPoint.X, l.EndPoint.Y, 0)})
        ElseIf TypeOf ent Is Circle Then
          Dim c As Circle = ent : run = ArcRun(New Point3d(c.Center.X, c.Center.Y, 0), c.Radius, 0, 2 * Math.PI)
        ElseIf TypeOf ent Is Arc Then
          Dim a As Arc = ent : run = ArcRun(New Point3d(a.Center.X, a.Center.Y, 0), a.Radius, a.StartAngle, a.TotalAngle)
        ElseIf TypeOf ent Is Polyline Then
          Dim pl As Polyline = ent, n As Integer = pl.NumberOfVertices
          For i As Integer = 0 To If(pl.Closed, n - 1, n - 2)
            Dim a As Point3d = Flat(pl.GetPoint2dAt(i)), b As Point3d = Flat(pl.GetPoint2dAt((i + 1) Mod n)), bg As Double = pl.GetBulgeAt(i)
            If bg = 0 Then segs.Add({a, b}) : Continue For
            ' The centre lies off the chord's middle, to its left for a counter-clockwise (positive) bulge.
            Dim ch As Vector3d = b - a, sw As Double = 4 * Math.Atan(bg)
            Dim c As Point3d = a + ch * 0.5 + New Vector3d(-ch.Y, ch.X, 0) * ((1 - bg * bg) / (4 * bg))
            Dim ar As List(Of Point3d) = ArcRun(c, c.DistanceTo(a), Math.Atan2(a.Y - c.Y, a.X - c.X), sw)
            ar(ar.Count - 1) = b
            For k As Integer = 0 To ar.Count - 2 : segs.Add({ar(k), ar(k + 1)}) : Next
          Next
        End If
        For k As Integer = 0 To run.Count - 2 : segs.Add({run(k), run(k + 1)}) : Next
      Next
      Return segs
    End Function
    Private Shared Function Flat(p As Point2d) As Point3d
      Return New Point3d(p.X, p.Y, 0)
    End Function
    Private Shared Function ArcRun(c As Point3d, r As Double, a0 As Double, sw As Double) As List(Of Point3d)
      Dim n As Integer = Math.Max(2, CInt(Math.Ceiling(Math.Abs(sw) / (2 * Math.PI) * 64)))
      Return Enumerable.Range(0, n + 1).Select(Function(k) New Point3d(c.X + r * Math.Cos(a0 + sw * k / n), c.Y + r * Math.Sin(a0 + sw * k / n), 0)).ToList
    End Function

    ''' <summary>
    ''' The loops of the plan graph: the pieces split where they meet, dangling ends dropped, and each
    ''' side of each edge followed, turning as sharply right as can be, back to its start.
    ''' </summary>
    Private Shared Function TraceLoops(spc As BlockTableRecord) As List(Of BoundaryLoop)
      Const Tol As Double = 0.000001
      Dim segs As List(Of Point3d()) = Pieces(spc)
      Dim nodes As New List(Of Point3d)
      Dim nodeOf = Function(q As Point3d) As Integer
                     Dim f As Integer = nodes.FindIndex(Function(o) o.DistanceTo(q) < Tol)
                     If f >= 0 Then Return f
                     nodes.Add(q) : Return nodes.Count - 1
                   End Function
      Dim adj As New Dictionary(Of Integer, HashSet(Of Integer))
      For Each s As Point3d() In segs
        Dim r As Vector3d = s(1) - s(0), ts As New List(Of Double) From {0, 1}
        If r.Length < Tol Then Continue For
        For Each o As Point3d() In segs
          Dim q As Vector3d = o(1) - o(0), w As Vector3d = o(0) - s(0), den As Double = r.X * q.Y - r.Y * q.X
          If Math.Abs(den) > 0.000000000001 Then
            Dim t As Double = (w.X * q.Y - w.Y * q.X) / den, u As Double = (w.X * r.Y - w.Y * r.X) / den
            If t > -0.000000001 AndAlso t < 1.000000001 AndAlso u > -0.000000001 AndAlso u < 1.000000001 Then ts.Add(Math.Min(1, Math.Max(0, t)))
          ElseIf Math.Abs(w.X * r.Y - w.Y * r.X) < Tol * r.Length Then
            For Each e As Point3d In o
              Dim t As Double = (e - s(0)).DotProduct(r) / r.DotProduct(r)
              If t > 0 AndAlso t < 1 Then ts.Add(t)
            Next
          End If
        Next
        Dim ids As List(Of Integer) = ts.OrderBy(Function(t) t).Select(Function(t) nodeOf(s(0) + r * t)).ToList
        For k As Integer = 0 To ids.Count - 2
          If ids(k) = ids(k + 1) Then Continue For
          For Each pr In {({ids(k), ids(k + 1)}), ({ids(k + 1), ids(k)})}
            If Not adj.ContainsKey(pr(0)) Then adj(pr(0)) = New HashSet(Of Integer)
            adj(pr(0)).Add(pr(1))
          Next
        Next
      Next
      ' Dangling ends close nothing.
      Do While adj.Any(Function(kv) kv.Value.Count < 2)
        Dim k As Integer = adj.First(Function(kv) kv.Value.Count < 2).Key
        For Each o As Integer In adj(k) : adj(o).Remove(k) : Next
        adj.Remove(k)
      Loop
      ' Connected parts, numbered by a flood from each node not yet reached.
      Dim part As New Dictionary(Of Integer, Integer)
      For Each k As Integer In adj.Keys
        If part.ContainsKey(k) Then Continue For
        Dim stk As New Stack(Of Integer)({k})
        While stk.Count > 0
          Dim m As Integer = stk.Pop
          If part.ContainsKey(m) Then Continue While
          part(m) = k
          For Each o As Integer In adj(m) : stk.Push(o) : Next
        End While
      Next
      Dim around As Dictionary(Of Integer, List(Of Integer)) = adj.ToDictionary(Function(kv) kv.Key, Function(kv) kv.Value.OrderBy(Function(o) Math.Atan2(nodes(o).Y - nodes(kv.Key).Y, nodes(o).X - nodes(kv.Key).X)).ToList)
      Dim seen As New HashSet(Of Tuple(Of Integer, Integer)), loops As New List(Of BoundaryLoop)
      For Each a As Integer In around.Keys
        For Each b As Integer In around(a)
          If seen.Contains(Tuple.Create(a, b)) Then Continue For
          Dim lp As New BoundaryLoop With {.Part = part(a)}
          Dim u As Integer = a, v As Integer = b
          Do
            seen.Add(Tuple.Create(u, v)) : lp.Points.Add(nodes(u))
            Dim nb As List(Of Integer) = around(v)
            Dim w As Integer = nb((nb.IndexOf(u) - 1 + nb.Count) Mod nb.Count)
            u = v : v = w
          Loop Until u = a AndAlso v = b
          ' Points in line with their neighbours go.
          For i As Integer = lp.Points.Count - 1 To 0 Step -1
            Dim p0 As Point3d = lp.Points((i - 1 + lp.Points.Count) Mod lp.Points.Count), p1 As Point3d = lp.Points(i), p2 As Point3d = lp.Points((i + 1) Mod lp.Points.Count)
            If Math.Abs((p1 - p0).X * (p2 - p1).Y - (p1 - p0).Y * (p2 - p1).X) < Tol * (p1 - p0).Length AndAlso (p1 - p0).DotProduct(p2 - p1) > 0 Then lp.Points.RemoveAt(i)
          Next
          For i As Integer = 0 To lp.Points.Count - 1
            Dim p0 As Point3d = lp.Points(i), p1 As Point3d = lp.Points((i + 1) Mod lp.Points.Count)
            lp.Area += (p0.X * p1.Y - p1.X * p0.Y) / 2
          Next
          loops.Add(lp)
        Next
      Next
      Return loops
    End Function
  End Class

End Namespace
