' Stand-in for the CAD host's .NET API, for the drawing aids: entity jigs (a jig's
' sampler asks its prompts on the command line like any other prompt, so a drag is the next line of
' standard input), the variables DIMTAD, MODEMACRO, SORTENTS, HPNAME, HPSCALE and HPANG, knot lists
' and splines by control points, intersections of straight-edged curves, extruded solids, wipeouts,
' splined multileaders, a dimension's own overrides, dimension style variables, and the union of
' overlapping regions (by the Clipper2 package).
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Teigha.Colors
Imports Teigha.Runtime

Namespace Bricscad.EditorInput

  Public Enum SamplerStatus
    OK = 0
    NoChange = 1
    Cancel = 2
  End Enum

  <Flags>
  Public Enum UserInputControls
    [Default] = 0
    NullResponseAccepted = 1
    NoZeroResponseAccepted = 2
    NoNegativeResponseAccepted = 4
    GovernedByUCSDetect = 8
    AcceptOtherInputString = 16
    GovernedByOrthoMode = 32
    AnyBlankTerminatesInput = 64
  End Enum

  Public MustInherit Class JigPromptOptions
    Public Property Message As String = ""
    Public Property UserInputControls As UserInputControls
    Protected Sub New(message As String)
      Me.Message = message
    End Sub
  End Class

  Public Class JigPromptDistanceOptions
    Inherits JigPromptOptions
    Public Property BasePoint As Point3d
    Public Property UseBasePoint As Boolean
    Public Sub New(message As String)
      MyBase.New(message)
    End Sub
  End Class

  ''' <summary>What a jig's sampler asks: each acquire is one prompt of the editor.</summary>
  Public Class JigPrompts
    Private ReadOnly _ed As Editor
    Friend Sub New(ed As Editor)
      _ed = ed
    End Sub
    Public Function AcquireDistance(options As JigPromptDistanceOptions) As PromptDoubleResult
      Dim o As New PromptDistanceOptions(options.Message)
      o.BasePoint = options.BasePoint
      o.UseBasePoint = options.UseBasePoint
      o.AllowNone = (options.UserInputControls And UserInputControls.NullResponseAccepted) <> 0
      o.AllowZero = (options.UserInputControls And UserInputControls.NoZeroResponseAccepted) = 0
      o.AllowNegative = (options.UserInputControls And UserInputControls.NoNegativeResponseAccepted) = 0
      Dim r As PromptDoubleResult = _ed.GetDistance(o)
      LastStatus = r.Status
      Return r
    End Function
    Public Function AcquirePoint(options As JigPromptPointOptions) As PromptPointResult
      Dim opt As New PromptPointOptions(options.Message) With {.BasePoint = options.BasePoint, .UseBasePoint = options.UseBasePoint,
        .AllowNone = (options.UserInputControls And (UserInputControls.NullResponseAccepted Or UserInputControls.AnyBlankTerminatesInput)) <> 0}
      Dim res As PromptPointResult = _ed.GetPoint(opt)
      LastStatus = res.Status
      Return res
    End Function
    Friend LastStatus As PromptStatus = PromptStatus.OK
  End Class

  Public MustInherit Class Jig
    Protected MustOverride Function Sampler(prompts As JigPrompts) As SamplerStatus
    Protected MustOverride Function Update() As Boolean
    Friend Function Sample(prompts As JigPrompts) As SamplerStatus
      Return Sampler(prompts)
    End Function
    Friend Function Apply() As Boolean
      Return Update()
    End Function
  End Class

  Partial Public Class Editor
    ''' <summary>
    ''' Drags a jig: here the sampler's prompt is answered once from standard input, as the final
    ''' click of a drag; the jig then updates its entity (unless the sample was cancelled).
    ''' </summary>
    Public Function Drag(jig As Jig) As PromptResult
      Dim prm As New JigPrompts(Me)
      Dim st As SamplerStatus = jig.Sample(prm)
      If st = SamplerStatus.Cancel OrElse prm.LastStatus = PromptStatus.Cancel Then Return New PromptResult(PromptStatus.Cancel, "")
      If prm.LastStatus <> PromptStatus.OK Then Return New PromptResult(prm.LastStatus, "")
      If st = SamplerStatus.OK Then jig.Apply()
      Return New PromptResult(PromptStatus.OK, "")
    End Function
  End Class

  Public MustInherit Class EntityJig
    Inherits Jig
    Protected Sub New(entity As Entity)
      Me.Entity = entity
    End Sub
    Public ReadOnly Property Entity As Entity
  End Class

End Namespace

Namespace Bricscad.ApplicationServices

  Partial Public Class Document
    ' Added when a drawing opens.
    Private ReadOnly _DrawingAidVars As Boolean = Application.AddDrawingAidVars()
  End Class

  Partial Public NotInheritable Class Application
    Friend Shared Function AddDrawingAidVars() As Boolean
      ' DIMTAD: the place of dimension text, 0 centred on the line (a new drawing's).
      If Not _vars.ContainsKey("DIMTAD") Then _vars("DIMTAD") = CShort(0)
      ' MODEMACRO: the text shown in the status bar, empty by default.
      If Not _vars.ContainsKey("MODEMACRO") Then _vars("MODEMACRO") = ""
      ' SORTENTS: which work follows the draw order (all, 127).
      If Not _vars.ContainsKey("SORTENTS") Then _vars("SORTENTS") = CShort(127)
      ' HPNAME, HPSCALE, HPANG: the pattern that a new hatch takes (ANSI31, 1, 0 radians in a new drawing).
      If Not _vars.ContainsKey("HPNAME") Then _vars("HPNAME") = "ANSI31"
      If Not _vars.ContainsKey("HPSCALE") Then _vars("HPSCALE") = 1.0
      If Not _vars.ContainsKey("HPANG") Then _vars("HPANG") = 0.0
      Return True
    End Function
  End Class

End Namespace

Namespace Teigha.Geometry

  ''' <summary>A list of doubles (knots, weights).</summary>
  Partial Public Class DoubleCollection
    Inherits System.Collections.ObjectModel.Collection(Of Double)
    Public Sub New()
    End Sub
    Public Sub New(values() As Double)
      For Each v As Double In values
        Add(v)
      Next
    End Sub
  End Class

End Namespace

Namespace Teigha.DatabaseServices

  Public Enum Intersect
    OnBothOperands = 0
    ExtendThis = 1
    ExtendArgument = 2
    ExtendBoth = 3
  End Enum

  Partial Public MustInherit Class Entity
    ''' <summary>
    ''' The points where this entity meets the other in plan (XY; Z taken on this entity's segment),
    ''' for lines and polylines of straight segments; the extend modes stretch the first or last
    ''' segment as far as needed.
    ''' </summary>
    Public Sub IntersectWith(entity As Entity, intersectType As Intersect, points As Point3dCollection, thisGraphicSystemMarker As IntPtr, otherGraphicSystemMarker As IntPtr)
      Dim a As List(Of Point3d) = StraightRun(Me), b As List(Of Point3d) = StraightRun(entity)
      Dim extA As Boolean = intersectType = Intersect.ExtendThis OrElse intersectType = Intersect.ExtendBoth
      Dim extB As Boolean = intersectType = Intersect.ExtendArgument OrElse intersectType = Intersect.ExtendBoth
      For i As Integer = 0 To a.Count - 2
        For j As Integer = 0 To b.Count - 2
          Dim p As Point3d = a(i), r As Vector3d = a(i + 1) - a(i)
          Dim q As Point3d = b(j), s As Vector3d = b(j + 1) - b(j)
          Dim den As Double = r.X * s.Y - r.Y * s.X
          If Math.Abs(den) < 0.000000000001 Then Continue For
          Dim t As Double = ((q.X - p.X) * s.Y - (q.Y - p.Y) * s.X) / den
          Dim u As Double = ((q.X - p.X) * r.Y - (q.Y - p.Y) * r.X) / den
          Dim tol As Double = 0.000000001
          Dim okT As Boolean = (t >= -tol OrElse (extA AndAlso i = 0)) AndAlso (t <= 1 + tol OrElse (extA AndAlso i = a.Count - 2))
          Dim okU As Boolean = (u >= -tol OrElse (extB AndAlso j = 0)) AndAlso (u <= 1 + tol OrElse (extB AndAlso j = b.Count - 2))
          If okT AndAlso okU Then
            Dim x As Point3d = p + r * t
            If Not points.Cast(Of Point3d).Any(Function(o) o.DistanceTo(x) < 0.00000001) Then points.Add(x)
          End If
        Next
      Next
    End Sub
    Private Shared Function StraightRun(e As Entity) As List(Of Point3d)
      Dim r As New List(Of Point3d)
      If TypeOf e Is Line Then
        r.Add(CType(e, Line).StartPoint) : r.Add(CType(e, Line).EndPoint)
      ElseIf TypeOf e Is Polyline Then
        Dim pl As Polyline = CType(e, Polyline)
        For i As Integer = 0 To pl.NumberOfVertices - 1
          If pl.GetBulgeAt(i) <> 0 AndAlso (i < pl.NumberOfVertices - 1 OrElse pl.Closed) Then Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet, "Arc segment")
          r.Add(pl.GetPoint3dAt(i))
        Next
        If pl.Closed AndAlso r.Count > 0 Then r.Add(r(0))
      Else
        Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet, e.GetType.Name)
      End If
      Return r
    End Function
  End Class

  Partial Public Class Spline
    Public Sub New()
    End Sub
    ''' <summary>A spline by its control points and knots (weights when rational).</summary>
    Public Sub New(degree As Integer, rational As Boolean, closed As Boolean, periodic As Boolean, controlPoints As Point3dCollection, knots As DoubleCollection, weights As DoubleCollection, controlPointTolerance As Double, knotTolerance As Double)
      If knots.Count <> controlPoints.Count + degree + 1 AndAlso Not periodic Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput, "Knots")
      Me.Degree = degree : IsRational = rational : IsPeriodic = periodic : _Closed = closed
      _ControlPoints.AddRange(controlPoints)
      _Knots = New List(Of Double)(knots)
      _Weights = New List(Of Double)(weights)
    End Sub
    Friend _Knots As New List(Of Double)
    Friend _Weights As New List(Of Double)
  End Class

  Partial Public Class Solid3d
    Friend _Base As New List(Of Point3d)
    Friend _Height As Double
    ''' <summary>Extrudes each of the region's loops along its normal (Z) by the height, a loop inside another (an odd number of others) as a hole; taper must be 0 here.</summary>
    Public Sub Extrude(region As Region, height As Double, taperAngle As Double)
      If taperAngle <> 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.NotImplementedYet, "Taper")
      Dim rings As List(Of Clipper2Lib.PathD) = region.Loops.Select(Function(r) New Clipper2Lib.PathD(r.Select(Function(p) New Clipper2Lib.PointD(p.X, p.Y)))).ToList
      If rings.Count = 0 OrElse rings.Any(Function(r) r.Count < 3) Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      _Base = New List(Of Point3d)(region._Pts) : _Height = height
      ' The faceted form that the other solid members read: each loop's base and top rings with a side
      ' face per edge, and a base and a top face per outer loop, its holes joined in by a slit each.
      _Vertices = New List(Of Point3d) : _Faces = New List(Of Integer)
      Dim first As New List(Of Integer)
      For Each r As List(Of Point3d) In region.Loops
        Dim s As Integer = _Vertices.Count, n As Integer = r.Count
        first.Add(s)
        _Vertices.AddRange(r) : _Vertices.AddRange(r.Select(Function(p) p + New Vector3d(0, 0, height)))
        For i As Integer = 0 To n - 1
          _Faces.AddRange({4, s + i, s + (i + 1) Mod n, s + n + (i + 1) Mod n, s + n + i})
        Next
      Next
      Dim within = Function(a As Integer, b As Integer) a <> b AndAlso Clipper2Lib.Clipper.PointInPolygon(rings(a)(0), rings(b)) = Clipper2Lib.PointInPolygonResult.IsInside
      Dim depth As List(Of Integer) = Enumerable.Range(0, rings.Count).Select(Function(a) Enumerable.Range(0, rings.Count).Count(Function(b) within(a, b))).ToList
      For o As Integer = 0 To rings.Count - 1
        If depth(o) Mod 2 = 1 Then Continue For
        Dim cap As List(Of Integer) = Enumerable.Range(first(o), rings(o).Count).ToList
        For h As Integer = 0 To rings.Count - 1
          If depth(h) <> depth(o) + 1 OrElse Not within(h, o) Then Continue For
          Dim hole As List(Of Integer) = Enumerable.Range(first(h), rings(h).Count).ToList
          If Math.Sign(Clipper2Lib.Clipper.Area(rings(h))) = Math.Sign(Clipper2Lib.Clipper.Area(rings(o))) Then hole.Reverse()
          Dim k As Integer = Enumerable.Range(0, cap.Count).OrderBy(Function(i) _Vertices(cap(i)).DistanceTo(_Vertices(hole(0)))).First
          cap.InsertRange(k + 1, hole.Concat({hole(0), cap(k)}))
        Next
        Dim top As List(Of Integer) = cap.Select(Function(i) i + rings(first.FindLastIndex(Function(f) f <= i)).Count).ToList
        _Faces.Add(cap.Count) : _Faces.AddRange(Enumerable.Reverse(cap))
        _Faces.Add(top.Count) : _Faces.AddRange(top)
      Next
    End Sub
  End Class

  ''' <summary>A masking area: a closed boundary that hides what lies under it.</summary>
  Partial Public Class Wipeout
    Inherits Entity
    Friend _Boundary As New List(Of Point3d)
  End Class

  Public Enum LeaderType
    InVisibleLeader = 0
    StraightLeader = 1
    SplineLeader = 2
  End Enum

  Partial Public Class MLeader
    Public Property LeaderLineType As LeaderType = LeaderType.StraightLeader
  End Class

  ''' <summary>A dimension's own overrides of its style's variables.</summary>
  Partial Public Class Dimension
    Public Property Dimse1 As Boolean
    Public Property Dimse2 As Boolean
    Public Property Dimsd1 As Boolean
    Public Property Dimsd2 As Boolean
    Public Property Dimtih As Boolean = True
    Public Property Dimtoh As Boolean = True
    Public Property Dimtad As Integer
  End Class

  Partial Public Class Database
    ''' <summary>DIMTAD, the place of dimension text.</summary>
    Public Property Dimtad As Integer
      Get
        Return CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("DIMTAD"))
      End Get
      Set(value As Integer)
        Bricscad.ApplicationServices.Application.SetSystemVariable("DIMTAD", value)
      End Set
    End Property
  End Class

  ''' <summary>A dimension style's variables that the plug-in reads (a new drawing's values).</summary>
  Partial Public Class DimStyleTableRecord
    Public Property Dimasz As Double = 0.18
    Public Property Dimtxt As Double = 0.18
    Public Property Dimtad As Integer
    Public Property Dimblk As ObjectId
    Public Property Dimblk1 As ObjectId
    Public Property Dimblk2 As ObjectId
    Public Property Dimldrblk As ObjectId
    Public Property Dimclrd As Color = Color.FromColorIndex(ColorMethod.ByBlock, 0)
    Public Property Dimclre As Color = Color.FromColorIndex(ColorMethod.ByBlock, 0)
    Public Property Dimclrt As Color = Color.FromColorIndex(ColorMethod.ByBlock, 0)
    Public Property Dimtfillclr As Color = Color.FromColorIndex(ColorMethod.ByBlock, 0)
    Public Property Dimltype As ObjectId
    Public Property Dimltex1 As ObjectId
    Public Property Dimltex2 As ObjectId
    ''' <summary>The text style (the drawing's Standard when none was set).</summary>
    Public Property Dimtxsty As ObjectId
      Get
        If _Dimtxsty.IsNull AndAlso Database IsNot Nothing Then Return Database.Textstyle
        Return _Dimtxsty
      End Get
      Set(value As ObjectId)
        _Dimtxsty = value
      End Set
    End Property
    Friend _Dimtxsty As ObjectId
  End Class

  Partial Public Class Region
    ''' <summary>Unites an overlapping region into this one: the loops become the outlines (outer ones first, then holes) of the area that either covers.</summary>
    Friend Sub UniteOverlapping(other As Region)
      Dim toPaths = Function(r As Region) As Clipper2Lib.PathsD
                      Dim ps As New Clipper2Lib.PathsD
                      For Each lp As List(Of Point3d) In r.Loops
                        Dim pd As New Clipper2Lib.PathD
                        For Each p As Point3d In lp
                          pd.Add(New Clipper2Lib.PointD(p.X, p.Y))
                        Next
                        ps.Add(pd)
                      Next
                      Return ps
                    End Function
      Dim z As Double = If(_Pts.Count > 0, _Pts(0).Z, 0)
      Dim res As Clipper2Lib.PathsD = Clipper2Lib.Clipper.Union(toPaths(Me), toPaths(other), Clipper2Lib.FillRule.EvenOdd, 8)
      _Pts.Clear() : _LoopSizes.Clear()
      For Each outer As Boolean In {True, False}
        For Each pd As Clipper2Lib.PathD In res
          If (Clipper2Lib.Clipper.Area(pd) > 0) = outer Then
            _Pts.AddRange(pd.Select(Function(q) New Point3d(q.x, q.y, z)))
            _LoopSizes.Add(pd.Count)
          End If
        Next
      Next
    End Sub
  End Class

End Namespace
