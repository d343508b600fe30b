Imports Teigha.Geometry

''' <summary>Points gathered in any order, then (Audit) sorted by X, Y and Z with repeats dropped, so each point has one index.</summary>
Public Class SortedPointList
  Implements IDisposable

  Private ReadOnly PntLst As New List(Of Point3d)

  ''' <summary>Orders points by X, then Y, then Z.</summary>
  Private Shared ReadOnly PntCmp As Comparer(Of Point3d) = Comparer(Of Point3d).Create(
    Function(P1, P2) If(P1.X <> P2.X, P1.X.CompareTo(P2.X), If(P1.Y <> P2.Y, P1.Y.CompareTo(P2.Y), P1.Z.CompareTo(P2.Z))))

  Public Sub Add(ByVal NewPnt As Point3d)
    PntLst.Add(NewPnt)
  End Sub

  ''' <summary>Sorts the points and drops the repeats.</summary>
  Public Sub Audit()
    PntLst.Sort(PntCmp)
    For PntInd As Integer = PntLst.Count - 1 To 1 Step -1
      If PntLst(PntInd).Equals(PntLst(PntInd - 1)) Then PntLst.RemoveAt(PntInd)
    Next
  End Sub

  Public ReadOnly Property Count As Integer
    Get
      Return PntLst.Count
    End Get
  End Property

  Default Public ReadOnly Property Item(ByVal PntInd As Long) As Point3d
    Get
      Return PntLst(CInt(PntInd))
    End Get
  End Property

  ''' <summary>The points in their order.</summary>
  Public ReadOnly Property Points As List(Of Point3d)
    Get
      Return PntLst
    End Get
  End Property

  ''' <summary>The index of the point in the audited list; -1 when it is not there.</summary>
  Public Function IndexOf(ByVal ChkPnt As Point3d) As Integer
    Dim PntInd As Integer = PntLst.BinarySearch(ChkPnt, PntCmp)
    Return If(PntInd < 0, -1, PntInd)
  End Function

  Public Sub Dispose() Implements IDisposable.Dispose
    PntLst.Clear()
  End Sub
End Class
