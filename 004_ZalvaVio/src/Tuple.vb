''' <summary>
''' These classes sit in ZalvaVio, so inside that namespace Tuple resolves to them. Their
''' properties are writable and Equals is not overridden, so two tuples compare by reference.
''' </summary>
Public Class Tuple(Of T1)

  Public Sub New(ByVal Itm1 As T1)
    Me.Item1 = Itm1
  End Sub

  ''' <summary>
  ''' Writable auto-property: a tuple's items can be replaced after construction.
  ''' </summary>
  Public Property Item1 As T1

End Class

''' <summary>
''' Each arity inherits the one below it, so Item1 is stored once in the base and a Tuple(Of A, B)
''' can be passed wherever a Tuple(Of A) is expected.
''' </summary>
Public Class Tuple(Of T1, T2)
  Inherits Tuple(Of T1)

  Public Sub New(ByVal Itm1 As T1, ByVal Itm2 As T2)
    ' The base constructor assigns Item1 before this one sets Item2. The deeper arities chain the
    ' same way.
    MyBase.New(Itm1)
    Me.Item2 = Itm2
  End Sub

  Public Property Item2 As T2

End Class

Public Class Tuple(Of T1, T2, T3)
  Inherits Tuple(Of T1, T2)

  Public Sub New(ByVal Itm1 As T1, ByVal Itm2 As T2, ByVal Itm3 As T3)
    MyBase.New(Itm1, Itm2)
    Me.Item3 = Itm3
  End Sub

  Public Property Item3 As T3

End Class

Public Class Tuple(Of T1, T2, T3, T4)
  Inherits Tuple(Of T1, T2, T3)

  Public Sub New(ByVal Itm1 As T1, ByVal Itm2 As T2, ByVal Itm3 As T3, ByVal Itm4 As T4)
    MyBase.New(Itm1, Itm2, Itm3)
    Me.Item4 = Itm4
  End Sub

  Public Property Item4 As T4

End Class

''' <summary>
''' Non-generic holder of shared factories only: type arguments are inferred from the values, so
''' Tuple.Create(1, "a") yields a Tuple(Of Integer, String).
''' </summary>
Public Class Tuple

  Public Shared Function Create(Of T1)(ByVal item1 As T1) As Tuple(Of T1)
    Return New Tuple(Of T1)(item1)
  End Function

  Public Shared Function Create(Of T1, T2)(ByVal item1 As T1, ByVal item2 As T2) As Tuple(Of T1, T2)
    Return New Tuple(Of T1, T2)(item1, item2)
  End Function

  Public Shared Function Create(Of T1, T2, T3)(ByVal item1 As T1, ByVal item2 As T2, ByVal item3 As T3) As Tuple(Of T1, T2, T3)
    Return New Tuple(Of T1, T2, T3)(item1, item2, item3)
  End Function

  Public Shared Function Create(Of T1, T2, T3, T4)(ByVal item1 As T1, ByVal item2 As T2, ByVal item3 As T3, ByVal item4 As T4) As Tuple(Of T1, T2, T3, T4)
    Return New Tuple(Of T1, T2, T3, T4)(item1, item2, item3, item4)
  End Function

End Class
