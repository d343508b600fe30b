''' <summary>
''' Keeps a 3D axis-aligned box that grows as points, point lists or other boxes are passed to
''' Apply. The empty constructor starts each minimum at Double.MaxValue and each maximum at
''' Double.MinValue, so the first point applied becomes both corners. MinPnt and MaxPnt expose the
''' corners, and the box-merging Apply reads them from the other box. Width, Height and Thickness
''' are the X, Y and Z spans.
''' </summary>
Public Class DsExtents

  Private X1 As Double
  Private Y1 As Double
  Private X2 As Double
  Private Y2 As Double
  Private Z1 As Double
  Private Z2 As Double

#Region "Functions"

  Public Sub Apply(ByVal NewPnt As PointXYZ)

    X1 = Math.Min(X1, NewPnt.X)
    Y1 = Math.Min(Y1, NewPnt.Y)
    Z1 = Math.Min(Z1, NewPnt.Z)
    X2 = Math.Max(X2, NewPnt.X)
    Y2 = Math.Max(Y2, NewPnt.Y)
    Z2 = Math.Max(Z2, NewPnt.Z)

  End Sub

  Public Sub Apply(ByVal ExtObj As DsExtents)

    ' Merging an empty box changes nothing, because its sentinel minimums and maximums never win a
    ' Min or Max.
    X1 = Math.Min(X1, ExtObj.MinPnt.X)
    Y1 = Math.Min(Y1, ExtObj.MinPnt.Y)
    Z1 = Math.Min(Z1, ExtObj.MinPnt.Z)
    X2 = Math.Max(X2, ExtObj.MaxPnt.X)
    Y2 = Math.Max(Y2, ExtObj.MaxPnt.Y)
    Z2 = Math.Max(Z2, ExtObj.MaxPnt.Z)

  End Sub

  Public Sub Apply(ByVal PntLst As List(Of PointXYZ))

    For Each Pnt In PntLst
      Apply(Pnt)
    Next

  End Sub

  Public ReadOnly Property IsValid() As Boolean
    Get
      Dim RtnVal As Boolean = True
      ' Abs catches both sentinels at once because Double.MinValue equals -Double.MaxValue, so the
      ' box stays invalid until every field has moved off them.
      If Math.Abs(X1) = [Double].MaxValue Then RtnVal = False
      If Math.Abs(Y1) = [Double].MaxValue Then RtnVal = False
      If Math.Abs(Z1) = [Double].MaxValue Then RtnVal = False
      If Math.Abs(X2) = [Double].MaxValue Then RtnVal = False
      If Math.Abs(Y2) = [Double].MaxValue Then RtnVal = False
      If Math.Abs(Z2) = [Double].MaxValue Then RtnVal = False
      Return RtnVal
    End Get
  End Property

  Public ReadOnly Property Height() As Double
    Get
      Return Y2 - Y1
    End Get
  End Property

  Public ReadOnly Property MinPnt() As PointXYZ
    Get
      Dim RtnPnt As PointXYZ
      RtnPnt.X = X1
      RtnPnt.Y = Y1
      RtnPnt.Z = Z1
      Return RtnPnt
    End Get
  End Property

  Public ReadOnly Property MaxPnt() As PointXYZ
    Get
      Dim RtnPnt As PointXYZ
      RtnPnt.X = X2
      RtnPnt.Y = Y2
      RtnPnt.Z = Z2
      Return RtnPnt
    End Get
  End Property

  Public Sub New()

    X1 = [Double].MaxValue
    Y1 = [Double].MaxValue
    Z1 = [Double].MaxValue
    X2 = [Double].MinValue
    Y2 = [Double].MinValue
    Z2 = [Double].MinValue

  End Sub

  ''' <summary>
  ''' P1 and P2 are stored as the minimum and maximum corners without reordering, so a P1 that is
  ''' larger on some axis gives a negative span on that axis.
  ''' </summary>
  Public Sub New(ByVal P1 As PointXYZ, ByVal P2 As PointXYZ)

    X1 = P1.X
    Y1 = P1.Y
    Z1 = P1.Z
    X2 = P2.X
    Y2 = P2.Y
    Z2 = P2.Z

  End Sub
  Public Sub New(ByVal PntLst As List(Of PointXYZ))
    Me.New()
    Apply(PntLst)
  End Sub

  Public ReadOnly Property Thickness() As Double
    Get
      Return Z2 - Z1
    End Get
  End Property

  Public ReadOnly Property Width() As Double
    Get
      Return X2 - X1
    End Get
  End Property

#End Region

End Class
