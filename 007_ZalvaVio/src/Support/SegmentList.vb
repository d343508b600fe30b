Imports Teigha.Geometry

''' <summary>Segment members that the triangle lists use: a tag of the caller's, a fixed order of the ends, comparison and midpoint.</summary>
Partial Public Class Segment
  Public SegTag As Int32

  Public Sub New(ByVal Pnt1 As Point3d, ByVal Pnt2 As Point3d, ByVal Blg As Double, ByVal Tag As Int32)
    Me.New(Pnt1, Pnt2, Blg)
    SegTag = Tag
  End Sub

  ''' <summary>The point halfway between the ends.</summary>
  Public ReadOnly Property MidPnt As Point3d
    Get
      Return New Point3d((BegPnt.X + EndPnt.X) / 2, (BegPnt.Y + EndPnt.Y) / 2, (BegPnt.Z + EndPnt.Z) / 2)
    End Get
  End Property

  ''' <summary>Puts the lower end (by X, then Y, then Z) first, so that one edge gives one order either way it was drawn; the bulge follows.</summary>
  Public Sub Normalize()
    Dim BegKey As Double() = {BegPnt.X, BegPnt.Y, BegPnt.Z}, EndKey As Double() = {EndPnt.X, EndPnt.Y, EndPnt.Z}
    For KeyInd As Integer = 0 To 2
      If BegKey(KeyInd) < EndKey(KeyInd) Then Return
      If BegKey(KeyInd) > EndKey(KeyInd) Then
        Dim TmpPnt As Point3d = BegPnt : BegPnt = EndPnt : EndPnt = TmpPnt : BulFac = -BulFac
        Return
      End If
    Next
  End Sub

  ''' <summary>1 when the other segment has the same ends in the same order, -1 in the other order, 0 when it is another segment.</summary>
  Public Function CompareId(ByVal CmpSeg As Segment) As Int32
    If BegPnt.IsEqualTo(CmpSeg.BegPnt) AndAlso EndPnt.IsEqualTo(CmpSeg.EndPnt) Then Return 1
    If BegPnt.IsEqualTo(CmpSeg.EndPnt) AndAlso EndPnt.IsEqualTo(CmpSeg.BegPnt) Then Return -1
    Return 0
  End Function
End Class

''' <summary>
''' Lists of segments (only the members that the plug-in calls). A class of shared members, not a module, so that its
''' CheckAdd is reached only by name (SegmentList.CheckAdd) and bare CheckAdd calls keep finding the others'.
''' </summary>
Public NotInheritable Class SegmentList
  ''' <summary>Adds the segment unless the list holds it already (either way round).</summary>
  Public Shared Sub CheckAdd(ByVal SegLst As List(Of Segment), ByVal NewSeg As Segment)
    If Not SegLst.Any(Function(S) S.CompareId(NewSeg) <> 0) Then SegLst.Add(NewSeg)
  End Sub

  ''' <summary>
  ''' The segments joined end to end into chains of points, each chain grown at both ends while a
  ''' segment meets it (either way round); a closed chain does not repeat its first point.
  ''' </summary>
  Public Shared Function JoinVectors(ByVal SegLst As List(Of Segment)) As List(Of List(Of Point3d))
    Dim RetLst As New List(Of List(Of Point3d))
    Dim RemLst As New List(Of Segment)(SegLst)
    While RemLst.Count > 0
      Dim PntLst As New List(Of Point3d) From {RemLst(0).BegPnt, RemLst(0).EndPnt}
      RemLst.RemoveAt(0)
      For Each AtEnd As Boolean In {True, False}
        Do
          Dim EndPnt As Point3d = If(AtEnd, PntLst(PntLst.Count - 1), PntLst(0))
          Dim SegInd As Integer = RemLst.FindIndex(Function(S) S.BegPnt.IsEqualTo(EndPnt) OrElse S.EndPnt.IsEqualTo(EndPnt))
          If SegInd < 0 Then Exit Do
          Dim NxtPnt As Point3d = If(RemLst(SegInd).BegPnt.IsEqualTo(EndPnt), RemLst(SegInd).EndPnt, RemLst(SegInd).BegPnt)
          RemLst.RemoveAt(SegInd)
          If NxtPnt.IsEqualTo(If(AtEnd, PntLst(0), PntLst(PntLst.Count - 1))) Then Exit For
          If AtEnd Then PntLst.Add(NxtPnt) Else PntLst.Insert(0, NxtPnt)
        Loop
      Next
      RetLst.Add(PntLst)
    End While
    Return RetLst
  End Function
End Class
