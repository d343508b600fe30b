Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.Runtime.CompilerServices

''' <summary>
''' Region helpers of the plug-in: a region's loops as closed polylines.
''' </summary>
Public Module SupExtRegion
  ''' <summary>
  ''' The region's loops as closed polylines (not in any drawing), each made of the region's edges
  ''' joined end to end, lines as straight segments and arcs by their bulge, in the region's plane
  ''' (its normal, the points in that plane's system); layer and colour are the region's.
  ''' </summary>
  <Extension()>
  Public Function ToPolylines(ByVal CurReg As Region) As DBObjectCollection
    Dim RetCol As New DBObjectCollection
    Dim EdgCol As New DBObjectCollection
    CurReg.Explode(EdgCol)
    Dim EdgLst As List(Of Curve) = EdgCol.OfType(Of Curve).ToList
    Dim Tol As New Tolerance(0.000001, 0.000001)
    Dim RegPln As New Plane(Point3d.Origin, CurReg.Normal)
    While EdgLst.Count > 0
      Dim NewPln As New Polyline
      Dim CurEdg As Curve = EdgLst(0)
      EdgLst.RemoveAt(0)
      Dim BegPnt As Point3d = CurEdg.StartPoint
      NewPln.AddVertexAt(0, BegPnt.Convert2d(RegPln), EdgeBulge(CurEdg, False), 0, 0)
      Dim EndPnt As Point3d = CurEdg.EndPoint
      While Not EndPnt.IsEqualTo(BegPnt, Tol)
        Dim NxtIdx As Integer = EdgLst.FindIndex(Function(E) E.StartPoint.IsEqualTo(EndPnt, Tol) OrElse E.EndPoint.IsEqualTo(EndPnt, Tol))
        If NxtIdx < 0 Then Exit While
        Dim NxtEdg As Curve = EdgLst(NxtIdx)
        EdgLst.RemoveAt(NxtIdx)
        Dim RevEdg As Boolean = Not NxtEdg.StartPoint.IsEqualTo(EndPnt, Tol)
        NewPln.AddVertexAt(NewPln.NumberOfVertices, EndPnt.Convert2d(RegPln), EdgeBulge(NxtEdg, RevEdg), 0, 0)
        EndPnt = If(RevEdg, NxtEdg.StartPoint, NxtEdg.EndPoint)
      End While
      NewPln.Closed = EndPnt.IsEqualTo(BegPnt, Tol)
      If Not NewPln.Closed Then NewPln.AddVertexAt(NewPln.NumberOfVertices, EndPnt.Convert2d(RegPln), 0, 0, 0)
      NewPln.Normal = RegPln.Normal
      NewPln.Elevation = BegPnt.GetAsVector.DotProduct(RegPln.Normal)
      NewPln.Layer = CurReg.Layer
      NewPln.Color = CurReg.Color
      RetCol.Add(NewPln)
    End While
    Return RetCol
  End Function

  ''' <summary>The bulge of an edge run from its start (or, RevEdg, from its end): an arc's tan(sweep / 4), 0 for a straight edge.</summary>
  Private Function EdgeBulge(ByVal CurEdg As Curve, ByVal RevEdg As Boolean) As Double
    If TypeOf CurEdg IsNot Arc Then Return 0
    Dim CurArc As Arc = CurEdg
    Dim Sweep As Double = CurArc.EndAngle - CurArc.StartAngle
    If Sweep < 0 Then Sweep += 2 * Math.PI
    Return If(RevEdg, -1, 1) * Math.Tan(Sweep / 4)
  End Function
End Module
