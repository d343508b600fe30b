' Stand-in for the CAD host's .NET API: the members that the plug-in's command-line
' support (SupExtEditor) and its prompt helpers (AcdApp) call: nested picks, selections by window,
' crossing, polygon and fence (by each entity's extents box), layout delete and rename, and the
' session variables that they read (COLORTHEME, LUPREC, CECOLOR, BKGCOLOR); temporary vectors (cleared by a
' regen), object snaps on lines, arcs, circles and polylines, the current view, highlighting,
' layout copies, table cell texts and the text screen.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports Bricscad.ApplicationServices

Namespace Teigha.DatabaseServices
  Partial Public Class ObjectIdCollection
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class

  ''' <summary>A paper-space viewport (only its type is asked for by the files).</summary>
  Partial Public Class Viewport
    Inherits Entity
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "VIEWPORT"
      End Get
    End Property
  End Class

  Partial Public Class LayoutManager
    ''' <summary>Erases a layout and its paper-space block; the model layout can't be deleted. The current layout passes to the model.</summary>
    Public Sub DeleteLayout(name As String)
      Dim db As Database = WorkingDatabase
      Dim l As Layout = Layouts.FirstOrDefault(Function(x) String.Equals(x.LayoutName, name, StringComparison.OrdinalIgnoreCase))
      If l Is Nothing OrElse l.ModelType Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      If db.CurrentSpaceId = l.BlockTableRecordId Then CurrentLayout = Layouts.First(Function(x) x.ModelType).LayoutName
      Dim d As DBDictionary = db.RawObject(db.LayoutDictionaryId)
      d.Remove(d.First(Function(e) e.Value = l.ObjectId).Key)
      db.RawObject(l.BlockTableRecordId)._Erased = True
      l._Erased = True
    End Sub
    ''' <summary>Gives a layout a new name (its dictionary key too).</summary>
    Public Sub RenameLayout(oldName As String, newName As String)
      Dim db As Database = WorkingDatabase
      Dim l As Layout = Layouts.FirstOrDefault(Function(x) String.Equals(x.LayoutName, oldName, StringComparison.OrdinalIgnoreCase))
      If l Is Nothing OrElse l.ModelType OrElse newName = "" Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      If Layouts.Any(Function(x) x IsNot l AndAlso String.Equals(x.LayoutName, newName, StringComparison.OrdinalIgnoreCase)) Then Throw New Teigha.Runtime.Exception(ErrorStatus.DuplicateKey)
      Dim d As DBDictionary = db.RawObject(db.LayoutDictionaryId)
      d.Remove(d.First(Function(e) e.Value = l.ObjectId).Key)
      d.SetAt(newName, l)
      l.LayoutName = newName
    End Sub
  End Class
End Namespace

Namespace Bricscad.ApplicationServices
  Partial Public NotInheritable Class Application
    Shared Sub New()
      _vars("COLORTHEME") = CShort(1)
      _vars("LUPREC") = CShort(4)
      _vars("CECOLOR") = "BYLAYER"
      _vars("BKGCOLOR") = 0
    End Sub
    ''' <summary>True while the text screen (the command history window) is shown.</summary>
    Public Shared Property DisplayTextScreen As Boolean
  End Class
End Namespace

Namespace Bricscad.EditorInput
  Partial Public Class PromptAngleOptions
    Public Property UseAngleBase As Boolean
  End Class

  Partial Public Class PromptNestedEntityOptions
    Inherits PromptEntityOptions
    Public Sub New(message As String)
      MyBase.New(message)
    End Sub
  End Class
  Partial Public Class PromptNestedEntityResult
    Inherits PromptEntityResult
    Friend Sub New(status As PromptStatus, text As String, id As ObjectId, pt As Point3d)
      MyBase.New(status, text, id, pt)
    End Sub
  End Class

  Partial Public Class Editor
    Public Function GetNestedEntity(message As String) As PromptNestedEntityResult
      Return GetNestedEntity(New PromptNestedEntityOptions(message))
    End Function
    ''' <summary>An entity by its handle, also one inside a block definition, optionally followed by the picked point.</summary>
    Public Function GetNestedEntity(options As PromptNestedEntityOptions) As PromptNestedEntityResult
      Dim r As PromptEntityResult = GetEntity(options)
      Return New PromptNestedEntityResult(r.Status, r.StringResult, r.ObjectId, r.PickedPoint)
    End Function

    ''' <summary>The entities of the current space that the filter takes and whose extents box passes the test.</summary>
    Private Function SelectBy(test As Func(Of Extents3d, Boolean), filter As SelectionFilter) As PromptSelectionResult
      Dim db As Database = _doc.Database
      Dim ids As New List(Of ObjectId)
      For Each id As ObjectId In CType(db.RawObject(db.CurrentSpaceId), BlockTableRecord)
        Dim ent As Entity = TryCast(id.Slot.Obj, Entity)
        If ent Is Nothing OrElse id.IsErased Then Continue For
        If filter IsNot Nothing AndAlso Not filter.Accepts(ent) Then Continue For
        Dim box As Extents3d
        Try
          box = ent.GeometricExtents
        Catch ex As Teigha.Runtime.Exception
          Continue For
        End Try
        If test(box) Then ids.Add(id)
      Next
      If ids.Count = 0 Then Return New PromptSelectionResult(PromptStatus.Error, Nothing)
      Return New PromptSelectionResult(PromptStatus.OK, New SelectionSet(ids))
    End Function
    Private Shared Function Corners(b As Extents3d) As Point2d()
      Return {New Point2d(b.MinPoint.X, b.MinPoint.Y), New Point2d(b.MaxPoint.X, b.MinPoint.Y), New Point2d(b.MaxPoint.X, b.MaxPoint.Y), New Point2d(b.MinPoint.X, b.MaxPoint.Y)}
    End Function
    Private Shared Function InBox(p As Point2d, b As Extents3d) As Boolean
      Return p.X >= b.MinPoint.X AndAlso p.X <= b.MaxPoint.X AndAlso p.Y >= b.MinPoint.Y AndAlso p.Y <= b.MaxPoint.Y
    End Function
    Private Shared Function Flat(pts As Point3dCollection) As List(Of Point2d)
      Return pts.Select(Function(p) New Point2d(p.X, p.Y)).ToList
    End Function
    Private Shared Function InPolygon(p As Point2d, poly As List(Of Point2d)) As Boolean
      Dim inside As Boolean = False
      For i As Integer = 0 To poly.Count - 1
        Dim a As Point2d = poly(i), b As Point2d = poly((i + 1) Mod poly.Count)
        If (a.Y > p.Y) <> (b.Y > p.Y) AndAlso p.X < (b.X - a.X) * (p.Y - a.Y) / (b.Y - a.Y) + a.X Then inside = Not inside
      Next
      Return inside
    End Function
    Private Shared Function Cross(o As Point2d, a As Point2d, b As Point2d) As Double
      Return (a.X - o.X) * (b.Y - o.Y) - (a.Y - o.Y) * (b.X - o.X)
    End Function
    Private Shared Function SegmentsMeet(p1 As Point2d, p2 As Point2d, q1 As Point2d, q2 As Point2d) As Boolean
      Dim d1 As Double = Cross(q1, q2, p1), d2 As Double = Cross(q1, q2, p2)
      Dim d3 As Double = Cross(p1, p2, q1), d4 As Double = Cross(p1, p2, q2)
      Return ((d1 > 0) <> (d2 > 0) OrElse d1 = 0 OrElse d2 = 0) AndAlso ((d3 > 0) <> (d4 > 0) OrElse d3 = 0 OrElse d4 = 0)
    End Function
    ''' <summary>True when a chain of segments (closed: a polygon) touches the box.</summary>
    Private Shared Function ChainMeetsBox(chain As List(Of Point2d), closed As Boolean, b As Extents3d) As Boolean
      If chain.Any(Function(p) InBox(p, b)) Then Return True
      Dim c() As Point2d = Corners(b)
      Dim last As Integer = If(closed, chain.Count - 1, chain.Count - 2)
      For i As Integer = 0 To last
        Dim p1 As Point2d = chain(i), p2 As Point2d = chain((i + 1) Mod chain.Count)
        For k As Integer = 0 To 3
          If SegmentsMeet(p1, p2, c(k), c((k + 1) Mod 4)) Then Return True
        Next
      Next
      Return False
    End Function
    Private Shared Function Box(a As Point3d, b As Point3d) As Extents3d
      Return New Extents3d(New Point3d(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), 0), New Point3d(Math.Max(a.X, b.X), Math.Max(a.Y, b.Y), 0))
    End Function

    ''' <summary>The entities lying wholly inside the window.</summary>
    Public Function SelectWindow(pt1 As Point3d, pt2 As Point3d, filter As SelectionFilter) As PromptSelectionResult
      Dim w As Extents3d = Box(pt1, pt2)
      Return SelectBy(Function(b) Corners(b).All(Function(p) InBox(p, w)), filter)
    End Function
    ''' <summary>The entities inside or crossing the window.</summary>
    Public Function SelectCrossingWindow(pt1 As Point3d, pt2 As Point3d, filter As SelectionFilter) As PromptSelectionResult
      Dim w As Extents3d = Box(pt1, pt2)
      Return SelectBy(Function(b) b.MinPoint.X <= w.MaxPoint.X AndAlso b.MaxPoint.X >= w.MinPoint.X AndAlso b.MinPoint.Y <= w.MaxPoint.Y AndAlso b.MaxPoint.Y >= w.MinPoint.Y, filter)
    End Function
    ''' <summary>The entities lying wholly inside the polygon.</summary>
    Public Function SelectWindowPolygon(polygon As Point3dCollection, filter As SelectionFilter) As PromptSelectionResult
      Dim poly As List(Of Point2d) = Flat(polygon)
      Return SelectBy(Function(b) Corners(b).All(Function(p) InPolygon(p, poly)) AndAlso Not ChainMeetsBoxEdge(poly, b), filter)
    End Function
    ''' <summary>The entities inside or crossing the polygon.</summary>
    Public Function SelectCrossingPolygon(polygon As Point3dCollection, filter As SelectionFilter) As PromptSelectionResult
      Dim poly As List(Of Point2d) = Flat(polygon)
      Return SelectBy(Function(b) Corners(b).Any(Function(p) InPolygon(p, poly)) OrElse ChainMeetsBox(poly, True, b), filter)
    End Function
    ''' <summary>The entities that the fence line touches.</summary>
    Public Function SelectFence(fence As Point3dCollection, filter As SelectionFilter) As PromptSelectionResult
      Dim chain As List(Of Point2d) = Flat(fence)
      Return SelectBy(Function(b) ChainMeetsBox(chain, False, b), filter)
    End Function
    ''' <summary>True when a polygon vertex lies strictly inside the box (the polygon cuts into it).</summary>
    Private Shared Function ChainMeetsBoxEdge(poly As List(Of Point2d), b As Extents3d) As Boolean
      Return poly.Any(Function(p) p.X > b.MinPoint.X AndAlso p.X < b.MaxPoint.X AndAlso p.Y > b.MinPoint.Y AndAlso p.Y < b.MaxPoint.Y)
    End Function
  End Class
End Namespace

Namespace Teigha.DatabaseServices
  ''' <summary>Drawing units (INSUNITS).</summary>
  Public Enum UnitsValue
    Undefined = 0
    Inches = 1
    Feet = 2
    Miles = 3
    Millimeters = 4
    Centimeters = 5
    Meters = 6
    Kilometers = 7
    MicroInches = 8
    Mils = 9
    Yards = 10
    Angstroms = 11
    Nanometers = 12
    Microns = 13
    Decimeters = 14
    Dekameters = 15
    Hectometers = 16
    Gigameters = 17
    Astronomical = 18
    LightYears = 19
    Parsecs = 20
  End Enum

  Partial Public Class Database
    ''' <summary>The default text height (TEXTSIZE).</summary>
    Public Property Textsize As Double = 0.2
  End Class

  ''' <summary>A view: its centre and size in drawing units.</summary>
  Partial Public Class ViewTableRecord
    Public Property CenterPoint As Point2d
    Public Property Height As Double
    Public Property Width As Double
  End Class

  Partial Public MustInherit Class Entity
    <NotState> Friend _Highlighted As Boolean
    ''' <summary>Shows the entity highlighted (until Unhighlight or a regen).</summary>
    Public Sub Highlight()
      _Highlighted = True
    End Sub
    Public Sub Unhighlight()
      _Highlighted = False
    End Sub
  End Class

  ''' <summary>One cell of a table.</summary>
  Partial Public Class Cell
    Private ReadOnly _table As Table
    Private ReadOnly _index As Integer
    Friend Sub New(table As Table, index As Integer)
      _table = table : _index = index
    End Sub
    Public Property TextString As String
      Get
        Return _table._CellTexts(_index)
      End Get
      Set(value As String)
        _table._CellTexts(_index) = If(value, "")
      End Set
    End Property
  End Class
  ''' <summary>The cells of a table, by row and column.</summary>
  Partial Public Class CellRange
    Private ReadOnly _table As Table
    Friend Sub New(table As Table)
      _table = table
    End Sub
    Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
      Get
        Dim nr As Integer = _table._RowHeights.Count, nc As Integer = _table._ColumnWidths.Count
        If row < 0 OrElse row >= nr OrElse column < 0 OrElse column >= nc Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidIndex)
        _table.FitTexts()
        Return New Cell(_table, row * nc + column)
      End Get
    End Property
  End Class
  Partial Public Class Table
    Friend _CellTexts As New List(Of String)
    Friend _CellColumns As Integer
    ''' <summary>Keeps one text per cell, row by row, when the size has changed.</summary>
    Friend Sub FitTexts()
      Dim nr As Integer = _RowHeights.Count, nc As Integer = _ColumnWidths.Count
      If _CellTexts.Count = nr * nc AndAlso _CellColumns = nc Then Return
      Dim old As List(Of String) = _CellTexts, oc As Integer = Math.Max(_CellColumns, 1)
      _CellTexts = New List(Of String)
      For r As Integer = 0 To nr - 1
        For c As Integer = 0 To nc - 1
          Dim i As Integer = r * oc + c
          _CellTexts.Add(If(c < _CellColumns AndAlso i < old.Count, old(i), ""))
        Next
      Next
      _CellColumns = nc
    End Sub
    Public ReadOnly Property Cells As CellRange
      Get
        Return New CellRange(Me)
      End Get
    End Property
    ''' <summary>Gives every column the same width.</summary>
    Public Sub SetColumnWidth(width As Double)
      _ColumnWidths = _ColumnWidths.Select(Function(x) width).ToList
    End Sub
    ''' <summary>Gives every row the same height.</summary>
    Public Sub SetRowHeight(height As Double)
      _RowHeights = _RowHeights.Select(Function(x) height).ToList
    End Sub
  End Class

  Partial Public Class LayoutManager
    ''' <summary>Copies a layout, with a copy of each entity of its paper space, under a new name (a new tab at the end).</summary>
    Public Sub CopyLayout(copyname As String, newname As String)
      Dim db As Database = WorkingDatabase
      Dim src As Layout = Layouts.FirstOrDefault(Function(x) String.Equals(x.LayoutName, copyname, StringComparison.OrdinalIgnoreCase))
      If src Is Nothing OrElse String.IsNullOrEmpty(newname) Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      If Layouts.Any(Function(x) String.Equals(x.LayoutName, newname, StringComparison.OrdinalIgnoreCase)) Then Throw New Teigha.Runtime.Exception(ErrorStatus.DuplicateKey)
      Dim bt As BlockTable = db.RawObject(db.BlockTableId)
      Dim n As Integer = 0
      While bt.Has(BlockTableRecord.PaperSpace & n)
        n += 1
      End While
      Dim psId As ObjectId = bt.Add(New BlockTableRecord With {.Name = BlockTableRecord.PaperSpace & n})
      Dim ps As BlockTableRecord = db.RawObject(psId)
      Dim l As New Layout With {._LayoutName = newname, ._TabOrder = Layouts.Max(Function(x) x.TabOrder) + 1, ._BlockTableRecordId = psId}
      Dim d As DBDictionary = db.RawObject(db.LayoutDictionaryId)
      ps._LayoutId = d.SetAt(newname, l)
      For Each id As ObjectId In CType(db.RawObject(src.BlockTableRecordId), BlockTableRecord)
        Dim c As Entity = CType(id.Slot.Obj.Snapshot(), Entity)
        c.Slot = Nothing
        ps.AppendEntity(c)
      Next
    End Sub
  End Class
End Namespace

Namespace Bricscad.EditorInput
  Partial Public Class SelectionSet
    ''' <summary>A selection set of the objects given.</summary>
    Public Shared Function FromObjectIds(ids() As ObjectId) As SelectionSet
      Return New SelectionSet(New List(Of ObjectId)(ids))
    End Function
  End Class

  Partial Public Class Editor
    ''' <summary>Temporary vectors on the view (from, to, colour, highlighted); a regen clears them.</summary>
    Friend ReadOnly TempVectors As New List(Of Tuple(Of Point3d, Point3d, Integer, Boolean))
    Private _view As ViewTableRecord

    ''' <summary>Draws a temporary vector, gone with the next regen.</summary>
    Public Sub DrawVector(from As Point3d, [to] As Point3d, color As Integer, drawHighlighted As Boolean)
      TempVectors.Add(Tuple.Create(from, [to], color, drawHighlighted))
    End Sub

    ''' <summary>Writes a fresh command prompt.</summary>
    Public Sub PostCommandPrompt()
      WriteMessage(vbLf & "Command: ")
    End Sub

    ''' <summary>
    ''' The current view. Until one is set it shows the entities of the current space (the limits
    ''' 0,0 to 12,9 when there are none) at the main window's proportions.
    ''' </summary>
    Public Function GetCurrentView() As ViewTableRecord
      If _view Is Nothing Then
        Dim box As Extents3d? = Nothing
        Dim db As Database = _doc.Database
        For Each id As ObjectId In CType(db.RawObject(db.CurrentSpaceId), BlockTableRecord)
          Try
            Dim b As Extents3d = CType(id.Slot.Obj, Entity).GeometricExtents
            If box.HasValue Then b.AddExtents(box.Value)
            box = b
          Catch ex As Teigha.Runtime.Exception
          End Try
        Next
        Dim e As Extents3d = If(box, New Extents3d(New Point3d(0, 0, 0), New Point3d(12, 9, 0)))
        Dim sz As System.Drawing.Size = Bricscad.ApplicationServices.Application.MainWindow.GetSize
        Dim ratio As Double = sz.Width / Math.Max(sz.Height, 1)
        Dim h As Double = Math.Max(e.MaxPoint.Y - e.MinPoint.Y, (e.MaxPoint.X - e.MinPoint.X) / ratio)
        If h <= 0 Then h = 9
        _view = New ViewTableRecord With {.CenterPoint = New Point2d((e.MinPoint.X + e.MaxPoint.X) / 2, (e.MinPoint.Y + e.MaxPoint.Y) / 2), .Height = h, .Width = h * ratio}
      End If
      Return New ViewTableRecord With {.CenterPoint = _view.CenterPoint, .Height = _view.Height, .Width = _view.Width}
    End Function
    Public Sub SetCurrentView(value As ViewTableRecord)
      _view = New ViewTableRecord With {.CenterPoint = value.CenterPoint, .Height = value.Height, .Width = value.Width}
    End Sub

    ''' <summary>A piece of a curve: a straight segment, or an arc (counter-clockwise from StartAng through Sweep).</summary>
    Private Class SnapPiece
      Public A As Point3d, B As Point3d
      Public IsArc As Boolean, Center As Point3d, Radius As Double, StartAng As Double, Sweep As Double, Full As Boolean
      Public Function At(ang As Double) As Point3d
        Return New Point3d(Center.X + Radius * Math.Cos(ang), Center.Y + Radius * Math.Sin(ang), Center.Z)
      End Function
      Public Function Closest(p As Point3d) As Point3d
        If Not IsArc Then
          ' In plan, as the view shows it; the point keeps the segment's height there.
          Dim dx As Double = B.X - A.X, dy As Double = B.Y - A.Y
          Dim len2 As Double = dx * dx + dy * dy
          If len2 = 0 Then Return A
          Dim t As Double = Math.Max(0, Math.Min(1, ((p.X - A.X) * dx + (p.Y - A.Y) * dy) / len2))
          Return A + (B - A) * t
        End If
        Dim ang As Double = Math.Atan2(p.Y - Center.Y, p.X - Center.X)
        If Full Then Return At(ang)
        Dim rel As Double = ang - StartAng
        While rel < 0 : rel += 2 * Math.PI : End While
        While rel >= 2 * Math.PI : rel -= 2 * Math.PI : End While
        If rel <= Sweep Then Return At(StartAng + rel)
        Return If(p.DistanceTo(A) <= p.DistanceTo(B), A, B)
      End Function
    End Class
    Private Shared Function ArcPiece(c As Point3d, r As Double, a0 As Double, sweep As Double) As SnapPiece
      Dim s As New SnapPiece With {.IsArc = True, .Center = c, .Radius = r, .StartAng = a0, .Sweep = sweep}
      s.A = s.At(a0) : s.B = s.At(a0 + sweep)
      Return s
    End Function
    Private Shared Function Pieces(ent As Entity) As List(Of SnapPiece)
      Dim r As New List(Of SnapPiece)
      Select Case True
        Case TypeOf ent Is Line
          Dim l As Line = ent : r.Add(New SnapPiece With {.A = l.StartPoint, .B = l.EndPoint})
        Case TypeOf ent Is Arc
          Dim a As Arc = ent : r.Add(ArcPiece(a.Center, a.Radius, a.StartAngle, a.TotalAngle))
        Case TypeOf ent Is Circle
          Dim c As Circle = ent
          Dim s As SnapPiece = ArcPiece(c.Center, c.Radius, 0, 2 * Math.PI) : s.Full = True : r.Add(s)
        Case TypeOf ent Is Polyline
          Dim p As Polyline = ent
          Dim last As Integer = If(p.Closed, p.NumberOfVertices - 1, p.NumberOfVertices - 2)
          For i As Integer = 0 To last
            Dim a As Point3d = p.GetPoint3dAt(i), b As Point3d = p.GetPoint3dAt((i + 1) Mod p.NumberOfVertices)
            Dim bulge As Double = p.GetBulgeAt(i)
            If bulge = 0 Then
              r.Add(New SnapPiece With {.A = a, .B = b})
            Else
              ' A bulge is tan(sweep / 4); the centre lies off the chord's midpoint on its left (bulge > 0).
              Dim sweep As Double = 4 * Math.Atan(bulge)
              Dim chord As Double = a.DistanceTo(b)
              Dim rad As Double = chord / (2 * Math.Abs(Math.Sin(sweep / 2)))
              Dim m As New Point3d((a.X + b.X) / 2, (a.Y + b.Y) / 2, a.Z)
              Dim off As Double = rad * Math.Cos(sweep / 2) * Math.Sign(bulge)
              Dim ux As Double = (b.X - a.X) / chord, uy As Double = (b.Y - a.Y) / chord
              Dim c As New Point3d(m.X - uy * off, m.Y + ux * off, a.Z)
              Dim a0 As Double = Math.Atan2(a.Y - c.Y, a.X - c.X), a1 As Double = Math.Atan2(b.Y - c.Y, b.X - c.X)
              If sweep > 0 Then
                r.Add(ArcPiece(c, rad, a0, Math.Abs(sweep)))
              Else
                Dim s As SnapPiece = ArcPiece(c, rad, a1, Math.Abs(sweep))
                s.A = a : s.B = b
                r.Add(s)
              End If
            End If
          Next
      End Select
      Return r
    End Function

    ''' <summary>
    ''' Snaps a point to the curve piece (line, arc, circle, polyline segment) of the current space
    ''' nearest to it in plan: "_nea" the nearest point, "_mid" the piece's midpoint, "_end" its nearer end,
    ''' "_cen" an arc's or circle's centre. A point of NaN when there is no such point.
    ''' </summary>
    Public Function Snap(snapMode As String, input As Point3d) As Point3d
      Dim none As New Point3d(Double.NaN, Double.NaN, Double.NaN)
      Dim db As Database = _doc.Database
      Dim best As SnapPiece = Nothing, bestDis As Double = Double.MaxValue
      For Each id As ObjectId In CType(db.RawObject(db.CurrentSpaceId), BlockTableRecord)
        For Each pc As SnapPiece In Pieces(CType(id.Slot.Obj, Entity))
          Dim c As Point3d = pc.Closest(input)
          Dim d As Double = Math.Sqrt((c.X - input.X) ^ 2 + (c.Y - input.Y) ^ 2)
          If d < bestDis Then best = pc : bestDis = d
        Next
      Next
      If best Is Nothing Then Return none
      Select Case snapMode.Trim.TrimStart("_"c).ToLowerInvariant.Substring(0, 3)
        Case "nea" : Return best.Closest(input)
        Case "mid"
          If best.Full Then Return none
          If best.IsArc Then Return best.At(best.StartAng + best.Sweep / 2)
          Return best.A + (best.B - best.A) * 0.5
        Case "end"
          If best.Full Then Return none
          Return If(input.DistanceTo(best.A) <= input.DistanceTo(best.B), best.A, best.B)
        Case "cen"
          Return If(best.IsArc, best.Center, none)
      End Select
      Return none
    End Function
  End Class
End Namespace
