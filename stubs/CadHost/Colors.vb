' Stand-in for the CAD host's colour types (Teigha.Colors): index, true and ByLayer/ByBlock colours.

Namespace Teigha.Colors

  ''' <summary>
  ''' Each colour keeps a method, an index (256 for ByLayer, 0 for ByBlock, -1 for a true colour)
  ''' and a packed red-green-blue integer, and two colours are equal only when all three match;
  ''' Serialize and Parse write and read them as method:index:rgb. This enum lacks the host's ByPen
  ''' (196), LayerOff (198) and LayerFrozen (199).
  ''' </summary>
  Public Enum ColorMethod
    ByLayer = 192
    ByBlock = 193
    ByColor = 194
    ByAci = 195
    Foreground = 197
    None = 200
  End Enum

  Partial Public NotInheritable Class Color
    Public ReadOnly Property ColorMethod As ColorMethod
    Private ReadOnly _index As Short
    Private ReadOnly _rgb As Integer
    Private Sub New(method As ColorMethod, index As Short, rgb As Integer)
      ColorMethod = method : _index = index : _rgb = rgb
    End Sub
    Public Shared Function FromColorIndex(method As ColorMethod, index As Short) As Color
      Select Case method
        Case ColorMethod.ByLayer : Return New Color(method, 256, 0)
        Case ColorMethod.ByBlock : Return New Color(method, 0, 0)
        Case ColorMethod.ByAci, ColorMethod.Foreground
          If index < 0 OrElse index > 256 Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
          If index = 256 Then Return New Color(ColorMethod.ByLayer, 256, 0)
          If index = 0 Then Return New Color(ColorMethod.ByBlock, 0, 0)
          Return New Color(ColorMethod.ByAci, index, 0)
        Case Else : Return New Color(method, index, 0)
      End Select
    End Function
    Public Shared Function FromRgb(red As Byte, green As Byte, blue As Byte) As Color
      Return New Color(ColorMethod.ByColor, -1, (CInt(red) << 16) Or (CInt(green) << 8) Or blue)
    End Function
    Public Shared Function FromColor(c As System.Drawing.Color) As Color
      Return FromRgb(c.R, c.G, c.B)
    End Function
    Public ReadOnly Property ColorIndex As Short
      Get
        Return _index
      End Get
    End Property
    Public ReadOnly Property IsByLayer As Boolean
      Get
        Return ColorMethod = ColorMethod.ByLayer
      End Get
    End Property
    Public ReadOnly Property IsByBlock As Boolean
      Get
        Return ColorMethod = ColorMethod.ByBlock
      End Get
    End Property
    Public ReadOnly Property IsByAci As Boolean
      Get
        Return ColorMethod = ColorMethod.ByAci
      End Get
    End Property
    Public ReadOnly Property Red As Byte
      Get
        Return CByte((_rgb >> 16) And 255)
      End Get
    End Property
    Public ReadOnly Property Green As Byte
      Get
        Return CByte((_rgb >> 8) And 255)
      End Get
    End Property
    Public ReadOnly Property Blue As Byte
      Get
        Return CByte(_rgb And 255)
      End Get
    End Property
    ''' <summary>The colour as the host names it: BYLAYER, BYBLOCK, the index, or r,g,b.</summary>
    Public ReadOnly Property ColorName As String
      Get
        Select Case ColorMethod
          Case ColorMethod.ByLayer : Return "BYLAYER"
          Case ColorMethod.ByBlock : Return "BYBLOCK"
          Case ColorMethod.ByColor : Return Red & "," & Green & "," & Blue
          Case Else : Return _index.ToString
        End Select
      End Get
    End Property
    Public Overrides Function ToString() As String
      Return ColorName
    End Function
    Public Overrides Function Equals(obj As Object) As Boolean
      Dim c As Color = TryCast(obj, Color)
      Return c IsNot Nothing AndAlso c.ColorMethod = ColorMethod AndAlso c._index = _index AndAlso c._rgb = _rgb
    End Function
    Public Overrides Function GetHashCode() As Integer
      Return ColorMethod Xor (CInt(_index) << 8) Xor _rgb
    End Function
    Friend Function Serialize() As String
      Return CInt(ColorMethod) & ":" & _index & ":" & _rgb
    End Function
    Friend Shared Function Parse(s As String) As Color
      Dim p() As String = s.Split(":"c)
      Return New Color(CType(CInt(p(0)), ColorMethod), CShort(p(1)), CInt(p(2)))
    End Function
  End Class

End Namespace
