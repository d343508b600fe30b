Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

Public Class ScaleXYZTests
  Private Shared Sub Near(Expected As Point3d, Actual As Point3d)
    Assert.True(Expected.DistanceTo(Actual) < 0.000001, "expected " & Expected.ToString & " got " & Actual.ToString)
  End Sub

  ''' <summary>Each object is scaled about the base point by X, Y and Z; the factors become the next defaults; an ellipse grows by the mean X/Y factor and keeps its shape, a polyline's elevation scales about the base point's Z.</summary>
  <Fact>
  Public Sub ScalesEachObjectAboutBaseAndKeepsFactors()
    Dim Dwg As New Drawing
    Drawing.Feed(Dwg.HandleList & vbLf & "1,1,0" & vbLf & "2" & vbLf & "3" & vbLf & "4" & vbLf, AddressOf ObjCmdUtils.ScaleXYZ)
    Dim Ln As Line = Dwg.Open(Of Line)(Dwg.LineId)
    Near(New Point3d(-1, -2, 0), Ln.StartPoint)
    Near(New Point3d(19, -2, 20), Ln.EndPoint)
    Dim Ci As Circle = Dwg.Open(Of Circle)(Dwg.CircleId)
    Near(New Point3d(19, 28, 0), Ci.Center)
    Assert.Equal(5.0, Ci.Radius, 6)
    Dim Tx As DBText = Dwg.Open(Of DBText)(Dwg.TextId)
    Near(New Point3d(39, -2, 0), Tx.Position)
    Assert.Equal(2.5, Tx.Height, 6)
    ' Enter takes the factors of the last run: the line's start point moves again by 2, 3, 4.
    Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & "1,1,0" & vbLf & vbLf & vbLf & vbLf, AddressOf ObjCmdUtils.ScaleXYZ)
    Near(New Point3d(-3, -8, 0), Dwg.Open(Of Line)(Dwg.LineId).StartPoint)
    Dim ElpId As ObjectId = Drawing.Add(Dwg, New Ellipse(New Point3d(0, 30, 0), Vector3d.ZAxis, New Vector3d(2, 0, 0), 0.5, 0, 2 * Math.PI))
    Dim Pln As New Polyline With {.Elevation = 10}
    Pln.AddVertexAt(0, New Point2d(0, 0), 0, 0, 0) : Pln.AddVertexAt(1, New Point2d(5, 0), 0, 0, 0)
    Dim PlnId As ObjectId = Drawing.Add(Dwg, Pln)
    Drawing.Feed(ElpId.Handle.ToString & " " & PlnId.Handle.ToString & vbLf & "0,0,5" & vbLf & "2" & vbLf & "3" & vbLf & "4" & vbLf, AddressOf ObjCmdUtils.ScaleXYZ)
    Assert.Equal(5.0, Dwg.Open(Of Ellipse)(ElpId).MajorAxis.Length, 6)
    Assert.Equal(0.5, Dwg.Open(Of Ellipse)(ElpId).RadiusRatio, 6)
    Assert.Equal(25.0, Dwg.Open(Of Polyline)(PlnId).Elevation, 6)
  End Sub

  ''' <summary>All factors 1.0, or all equal: the command says so and changes nothing.</summary>
  <Theory>
  <InlineData("1", "All scale factors at 1.0, nothing to do!")>
  <InlineData("2", "All scale factors are equal, use SCALE command!")>
  Public Sub EqualFactorsChangeNothing(Factor As String, Message As String)
    Dim Dwg As New Drawing
    Dim Out As String = Drawing.Feed(Dwg.HandleList & vbLf & vbLf & Factor & vbLf & Factor & vbLf & Factor & vbLf, AddressOf ObjCmdUtils.ScaleXYZ)
    Assert.Contains(Message, Out)
    Near(New Point3d(10, 0, 5), Dwg.Open(Of Line)(Dwg.LineId).EndPoint)
    Assert.Equal(2.0, Dwg.Open(Of Circle)(Dwg.CircleId).Radius)
  End Sub
End Class
