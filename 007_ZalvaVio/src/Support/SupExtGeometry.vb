Imports System.Runtime.CompilerServices
Imports Teigha.Geometry

Partial Module SupGenCircularArc
  ''' <summary>The point without its Z (bare To2D calls on points land here, beside the arcs' To2D).</summary>
  Public Function To2D(ByVal CurPnt As Point3d) As Point2d
    Return SupExt.SupExtPoint3d.To2D(CurPnt)
  End Function
End Module

Partial Module SupGenObjectId
  ''' <summary>Adds the text unless the list holds it (bare CheckAdd calls on texts land here, beside the ids' CheckAdd).</summary>
  Public Sub CheckAdd(ByVal StrLst As List(Of String), ByVal AddStr As String)
    DotNetSupp.GenStrings.CheckAdd(StrLst, AddStr)
  End Sub

  ''' <summary>The points as the host's collection (bare ToCollection calls on points land here, beside the ids' ToCollection).</summary>
  Public Function ToCollection(ByVal PntLst As List(Of Point3d)) As Point3dCollection
    Return SupExt.SupExtPntCollection.ToCollection(PntLst)
  End Function

  ''' <summary>Removes repeated points, in place (bare PurgeDups calls on points land here, beside the ids' PurgeDups).</summary>
  Public Sub PurgeDups(ByVal PntLst As List(Of Point3d), ByVal Use2D As Boolean)
    SupExt.SupExtPoint3d.PurgeDups(PntLst, Use2D)
  End Sub

  ''' <summary>Parses a whole number from text (bare ToInteger calls on text land here, beside the ids' ToInteger).</summary>
  Public Function ToInteger(ByVal ChkStr As String) As Integer
    Return DotNetSupp.GenStrings.ToInteger(ChkStr)
  End Function

  ''' <summary>The image's corners: lower-left (its origin), upper-left, upper-right, lower-right.</summary>
  Public Function Corners(ByVal RasImg As RasterImage) As List(Of Point3d)
    Return New List(Of Point3d) From {RasImg.Origin, RasImg.Origin + RasImg.V, RasImg.Origin + RasImg.U + RasImg.V, RasImg.Origin + RasImg.U}
  End Function
End Module

''' <summary>Scale factor helpers of the plug-in (SupGenScale3d points here).</summary>
Public Module SupExtScale3d
  ''' <summary>The mean of the X and Y factors: one factor for what can only scale uniformly in plan.</summary>
  Public Function Average2d(ByVal SclFac As Scale3d) As Double
    Return (SclFac.X + SclFac.Y) / 2
  End Function
End Module


''' <summary>
''' The files' bare IsValid: one overload set at the plug-in's own level (ahead of the imports), so that
''' a bare IsValid of a text (DotNetSupp's GenStrings), a point or extents is never ambiguous.
''' </summary>
Public Module SupExtValid
  Public Function IsValid(ByVal ChkStr As String) As Boolean
    Return DotNetSupp.GenStrings.IsValid(ChkStr)
  End Function

  Public Function IsValid(ByVal ChkPnt As Point3d) As Boolean
    Return SupExt.SupExtPoint3d.IsValid(ChkPnt)
  End Function

  Public Function IsValid(ByVal ChkExt As Extents3d) As Boolean
    Return SupExt.SupExtExtents3d.IsValid(ChkExt)
  End Function
End Module

Partial Module SupGenCircularArc
  ''' <summary>An entity's outline points (bare Points calls on entities land here, beside the arcs' Points).</summary>
  Public Function Points(ByVal CurEnt As Entity, ByVal ArcRes As Double) As List(Of Point3d)
    Return SupExtEntity.Points(CurEnt, ArcRes)
  End Function

  ''' <summary>Text as a single (bare ToSingle calls land here, so that DotNetSupp's GenStrings and GenDouble ToSingle are not ambiguous).</summary>
  Public Function ToSingle(ByVal ChkStr As String) As Single
    Return DotNetSupp.GenStrings.ToSingle(ChkStr)
  End Function
End Module

Partial Module SupExtMath
  ''' <summary>Arc sine in radians (beside ArcCosine; CircularArcBy's ChordRadius calls it).</summary>
  Public Function ArcSin(ByVal SinVal As Double) As Double
    Return Math.Asin(SinVal)
  End Function
End Module
