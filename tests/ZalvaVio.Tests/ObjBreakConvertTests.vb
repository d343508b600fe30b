Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

Public Class ObjBreakConvertTests
  Private Shared Function Ents(Of T As Entity)(Dwg As Drawing) As List(Of T)
    Dim Lst As New List(Of T)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      For Each Id As ObjectId In Ms
        Dim Ent As DBObject = Tr.GetObject(Id, OpenMode.ForRead)
        If Not Ent.IsErased AndAlso TypeOf Ent Is T Then Lst.Add(CType(Ent, T))
      Next
    End Using
    Return Lst
  End Function

  ''' <summary>ObjAliStk: Left moves every left edge onto the combined left; both axes None is refused; Stack keeps two circles with level tops and puts one below the other.</summary>
  <Fact>
  Public Sub AlignStackAlignsLeftEdges()
    Dim Dwg As New Drawing
    Assert.Contains("Horz/Vert Both Set to None", Drawing.Feed("Horz" & vbLf & "None" & vbLf & "Vert" & vbLf & "None" & vbLf & "Align" & vbLf, AddressOf ObjCmdUtils.AlignStack))
    Drawing.Feed("Horz" & vbLf & "Left" & vbLf & "Align" & vbLf & Dwg.HandleList & vbLf, AddressOf ObjCmdUtils.AlignStack)
    Assert.Equal(2.0, Dwg.Open(Of Circle)(Dwg.CircleId).Center.X, 6)
    Assert.Equal(0.0, Dwg.Open(Of Line)(Dwg.LineId).StartPoint.X, 6)
    Dim Ids = {Drawing.Add(Dwg, New Circle(New Point3d(0, 30, 0), Vector3d.ZAxis, 2)), Drawing.Add(Dwg, New Circle(New Point3d(10, 30, 0), Vector3d.ZAxis, 2))}
    Drawing.Feed("Gap" & vbLf & "1" & vbLf & "Stack" & vbLf & String.Join(" ", Ids.Select(Function(I) I.Handle.ToString)) & vbLf, AddressOf ObjCmdUtils.AlignStack)
    Assert.Equal({25.0, 30.0}, Ids.Select(Function(I) Math.Round(Dwg.Open(Of Circle)(I).Center.Y, 6)).OrderBy(Function(Y) Y))
  End Sub

  ''' <summary>ObjBrkDiv: a line divided in 4 becomes 4 lines; a circle is broken at its breaks (a quarter round each) into arcs; a text is not linear.</summary>
  <Fact>
  Public Sub BreakDivideSplitsIntoEqualParts()
    Dim Dwg As New Drawing
    Assert.Contains("Select Object Was Not Linear", Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf & "3" & vbLf, AddressOf ObjCmdUtils.BreakDivide))
    Dim LinId As ObjectId = Drawing.Add(Dwg, New Line(New Point3d(0, 20, 0), New Point3d(10, 20, 0)))
    Drawing.Feed(LinId.Handle.ToString & vbLf & "4" & vbLf, AddressOf ObjCmdUtils.BreakDivide)
    Dim Lines = Ents(Of Line)(Dwg).Where(Function(L) L.StartPoint.Y = 20).ToList
    Assert.Equal(4, Lines.Count)
    Assert.All(Lines, Sub(L) Assert.Equal(2.5, Math.Abs(L.EndPoint.X - L.StartPoint.X), 6))
    ' A line of 1 in 9: rounding of the steps loses no piece.
    Dim OneId As ObjectId = Drawing.Add(Dwg, New Line(New Point3d(0, 30, 0), New Point3d(1, 30, 0)))
    Drawing.Feed(OneId.Handle.ToString & vbLf & "9" & vbLf, AddressOf ObjCmdUtils.BreakDivide)
    Assert.Equal(9, Ents(Of Line)(Dwg).Where(Function(L) L.StartPoint.Y = 30).Count)
    Dim CirId As ObjectId = Drawing.Add(Dwg, New Circle(New Point3d(50, 50, 0), Vector3d.ZAxis, 10))
    Drawing.Feed(CirId.Handle.ToString & vbLf & "4" & vbLf, AddressOf ObjCmdUtils.BreakDivide)
    Assert.True(CirId.IsErased)
    Dim Arcs = Ents(Of Arc)(Dwg)
    Assert.All(Arcs, Sub(A) Assert.True(A.Center = New Point3d(50, 50, 0) AndAlso A.Radius = 10))
    ' Start and end angles, in half turns from east (0 to 2).
    Dim Turns = Function(Ang As Double) Math.Round((Ang / Math.PI + 2) Mod 2, 6)
    Assert.Equal({"0.5-1", "1-1.5", "1.5-0.5"}, Arcs.Select(Function(A) Turns(A.StartAngle) & "-" & Turns(A.EndAngle)).OrderBy(Function(T) T, StringComparer.Ordinal))
  End Sub

  ''' <summary>ObjBrkMea: a line of 10 measured by 4 becomes pieces of 4, 4 and 2.</summary>
  <Fact>
  Public Sub BreakMeasureSplitsByLength()
    Dim Dwg As New Drawing
    Dim LinId As ObjectId = Drawing.Add(Dwg, New Line(New Point3d(0, 20, 0), New Point3d(10, 20, 0)))
    Drawing.Feed(LinId.Handle.ToString & vbLf & "4" & vbLf, AddressOf ObjCmdUtils.BreakMeasure)
    Dim Lens = Ents(Of Line)(Dwg).Where(Function(L) L.StartPoint.Y = 20).Select(Function(L) Math.Round(Math.Abs(L.EndPoint.X - L.StartPoint.X), 6)).OrderBy(Function(V) V).ToList
    Assert.Equal({2.0, 4.0, 4.0}, Lens)
  End Sub

  ''' <summary>ObjBrkPnt: a picked point splits the line in two.</summary>
  <Fact>
  Public Sub BreakAtPointSplitsAtPick()
    Dim Dwg As New Drawing
    Drawing.Feed("Pick" & vbLf & Dwg.LineId.Handle.ToString & " 3,0,1.5" & vbLf, AddressOf ObjCmdUtils.BreakAtPoint)
    Dim Lens = Ents(Of Line)(Dwg).Select(Function(L) Math.Round(Math.Abs(L.EndPoint.X - L.StartPoint.X), 6)).OrderBy(Function(V) V).ToList
    Assert.Equal({3.0, 7.0}, Lens)
    ' A text can't be broken: it stays.
    Assert.Contains("Error Breaking Selected Object", Drawing.Feed("Pick" & vbLf & Dwg.TextId.Handle.ToString & " 20,0,0" & vbLf, AddressOf ObjCmdUtils.BreakAtPoint))
    Assert.False(Dwg.TextId.IsErased)
  End Sub

  ''' <summary>ObjClnCir: each selected circle gets a wipeout of its shape; other objects are filtered out.</summary>
  <Fact>
  Public Sub CircleCleanAddsWipeoutPerCircle()
    Dim Dwg As New Drawing
    Drawing.Feed(Dwg.HandleList & vbLf, AddressOf ObjCmdUtils.CircleClean)
    Assert.Single(Ents(Of Wipeout)(Dwg))
  End Sub

  ''' <summary>ObjCirRes: an end lying on a circle goes back to its centre; no circle gives the message.</summary>
  <Fact>
  Public Sub CircleRestoreMovesEndsToCentre()
    Dim Dwg As New Drawing
    Dim LinId As ObjectId = Drawing.Add(Dwg, New Line(New Point3d(12, 10, 0), New Point3d(20, 20, 0)))
    Assert.Contains("No Circle Objects Selected", Drawing.Feed(LinId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.CircleRestore))
    Drawing.Feed(LinId.Handle.ToString & " " & Dwg.CircleId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.CircleRestore)
    Assert.Equal(New Point3d(10, 10, 0), Dwg.Open(Of Line)(LinId).StartPoint)
    Assert.Equal(New Point3d(20, 20, 0), Dwg.Open(Of Line)(LinId).EndPoint)
  End Sub

  ''' <summary>ObjCnvTyp: a line becomes a construction line through its ends; the circle and text are filtered out; a line is no arc.</summary>
  <Fact>
  Public Sub ConvertTypeLineToXline()
    Dim Dwg As New Drawing
    Assert.Contains("Select only supported objects", Drawing.Feed("Arc" & vbLf & "3dpoly" & vbLf & Dwg.LineId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.ConvertType))
    Drawing.Feed("Line" & vbLf & "Xline" & vbLf & Dwg.HandleList & vbLf, AddressOf ObjCmdUtils.ConvertType)
    Assert.Empty(Ents(Of Line)(Dwg))
    Dim Xln As Xline = Assert.Single(Ents(Of Xline)(Dwg))
    Assert.Equal(Point3d.Origin, Xln.BasePoint)
    Assert.Equal(New Point3d(10, 0, 5), Xln.BasePoint + Xln.UnitDir * Math.Sqrt(125))
    Assert.Single(Ents(Of Circle)(Dwg))
  End Sub

  ''' <summary>ObjCnvTyp: a 3D face becomes (Extruded) the closed outline of its region, in the face's plane where it is tilted; (Solid) a solid on its corners.</summary>
  <Fact>
  Public Sub ConvertTypeFaceToExtruded()
    Dim Dwg As New Drawing
    Dim Fce As New Face(New Point3d(0, 0, 0), New Point3d(4, 0, 0), New Point3d(4, 3, 0), New Point3d(0, 3, 0), True, True, True, True)
    Drawing.Add(Dwg, Fce)
    Drawing.Feed("Face" & vbLf & "Extruded" & vbLf & Fce.ObjectId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.ConvertType)
    Dim Pln As Polyline = Assert.Single(Ents(Of Polyline)(Dwg))
    Assert.True(Pln.Closed)
    Assert.Equal(14.0, Pln.Length, 6)
    Dim Crn() As Point3d = {New Point3d(10, 0, 0), New Point3d(14, 0, 2), New Point3d(14, 3, 2), New Point3d(10, 3, 0)}
    Dim Tlt As New Face(Crn(0), Crn(1), Crn(2), Crn(3), True, True, True, True)
    Drawing.Add(Dwg, Tlt)
    Drawing.Feed("Face" & vbLf & "Extruded" & vbLf & Tlt.ObjectId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.ConvertType)
    Dim Out As Polyline = Ents(Of Polyline)(Dwg).Single(Function(P) P.ObjectId <> Pln.ObjectId)
    Dim Vts As List(Of Point3d) = Enumerable.Range(0, Out.NumberOfVertices).Select(Function(I) Out.GetPoint3dAt(I)).ToList
    Assert.All(Crn, Sub(C) Assert.Contains(Vts, Function(V) V.DistanceTo(C) < 0.000001))
    Dim Sld As New Face(New Point3d(0, 0, 0), New Point3d(4, 0, 0), New Point3d(4, 3, 0), New Point3d(0, 3, 0), True, True, True, True)
    Drawing.Add(Dwg, Sld)
    Drawing.Feed("Face" & vbLf & "Solid" & vbLf & Sld.ObjectId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.ConvertType)
    Assert.Empty(Ents(Of Face)(Dwg))
    Assert.Equal(New Point3d(4, 3, 0), Assert.Single(Ents(Of Solid)(Dwg)).GetPointAt(2))
  End Sub

  ''' <summary>ObjCnvTyp: a polyline becomes a multiline through its vertices, its width as the scale; one of three vertices, too few for a face or a solid, stays.</summary>
  <Fact>
  Public Sub ConvertTypePolylineToMline()
    Dim Dwg As New Drawing
    Dim Pln As New Polyline
    Pln.AddVertexAt(0, New Point2d(0, 0), 0, 0, 0)
    Pln.AddVertexAt(1, New Point2d(5, 0), 0, 0, 0)
    Pln.AddVertexAt(2, New Point2d(5, 5), 0, 0, 0)
    Pln.ConstantWidth = 2
    Drawing.Add(Dwg, Pln)
    Drawing.Feed("Polyline" & vbLf & "Mline" & vbLf & Dwg.HandleList & " " & Pln.ObjectId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.ConvertType)
    Assert.Empty(Ents(Of Polyline)(Dwg))
    Dim Mln As Mline = Assert.Single(Ents(Of Mline)(Dwg))
    Assert.Equal(3, Mln.NumberOfVertices)
    Assert.Equal(New Point3d(5, 5, 0), Mln.VertexAt(2))
    Assert.Equal(2.0, Mln.Scale)
    Dim Sht As New Polyline
    Sht.AddVertexAt(0, New Point2d(0, 0), 0, 0, 0) : Sht.AddVertexAt(1, New Point2d(5, 0), 0, 0, 0) : Sht.AddVertexAt(2, New Point2d(5, 5), 0, 0, 0)
    Drawing.Add(Dwg, Sht)
    Drawing.Feed("Polyline" & vbLf & "Face" & vbLf & Sht.ObjectId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.ConvertType)
    Assert.Single(Ents(Of Polyline)(Dwg))
    Drawing.Feed("Polyline" & vbLf & "sOlid" & vbLf & Sht.ObjectId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.ConvertType)
    Assert.Single(Ents(Of Polyline)(Dwg))
  End Sub
End Class
