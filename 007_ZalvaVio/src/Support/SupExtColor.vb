''' <summary>
''' Colours as the dialogs and import files write them: names, index numbers and "R,G,B" texts,
''' and the host colour of a system colour.
''' </summary>
Public Module SupExtColor
  Private ReadOnly ColorNames() As String = {"BYBLOCK", "RED", "YELLOW", "GREEN", "CYAN", "BLUE", "MAGENTA", "WHITE"}

  ''' <summary>
  ''' A colour text as a number: "BYLAYER" 256, "BYBLOCK" 0, "Red" ... "White" 1 to 7, an index
  ''' number as it is; an "R,G,B" text gives its RGB value (red * 65536 + green * 256 + blue).
  ''' Anything else is 256 (ByLayer).
  ''' </summary>
  Public Function String2Index(ByVal ClrStr As String) As Integer
    Dim ClrTxt As String = If(ClrStr, "").Trim.ToUpper
    If ClrTxt = "BYLAYER" Then Return 256
    Dim NamIdx As Integer = Array.IndexOf(ColorNames, ClrTxt)
    If NamIdx >= 0 Then Return NamIdx
    If ClrTxt.Contains(",") Then
      Dim RgbTxt() As String = ClrTxt.Split(","c)
      Dim RgbVal(2) As Integer
      If RgbTxt.Length = 3 AndAlso Enumerable.Range(0, 3).All(Function(Idx) Integer.TryParse(RgbTxt(Idx).Trim, RgbVal(Idx)) AndAlso RgbVal(Idx) >= 0 AndAlso RgbVal(Idx) <= 255) Then
        Return RgbVal(0) * 65536 + RgbVal(1) * 256 + RgbVal(2)
      End If
      Return 256
    End If
    Dim ClrIdx As Integer
    If Integer.TryParse(ClrTxt, ClrIdx) AndAlso ClrIdx >= 0 AndAlso ClrIdx <= 256 Then Return ClrIdx
    Return 256
  End Function

  ''' <summary>The host's true colour of a system colour.</summary>
  Public Function System2Color(ByVal SysClr As System.Drawing.Color) As Teigha.Colors.Color
    Return Teigha.Colors.Color.FromRgb(SysClr.R, SysClr.G, SysClr.B)
  End Function
  ''' <summary>The host colour of a colour text (see String2Index): ByLayer, ByBlock, an index colour or a true colour.</summary>
  Public Function String2Color(ByVal ClrStr As String) As Teigha.Colors.Color
    Dim ClrIdx As Integer = String2Index(ClrStr)
    If ClrIdx <= 256 AndAlso Not If(ClrStr, "").Contains(",") Then Return Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, CShort(ClrIdx))
    Return Teigha.Colors.Color.FromRgb(CByte(ClrIdx \ 65536), CByte((ClrIdx \ 256) Mod 256), CByte(ClrIdx Mod 256))
  End Function

  ''' <summary>The system colour of a colour text (an index colour as the host's palette shows it).</summary>
  Public Function String2System(ByVal ClrStr As String) As System.Drawing.Color
    Return String2Color(ClrStr).ColorValue
  End Function

  ''' <summary>The index colour (1 to 255) of the host's palette nearest to the system colour (least sum of squared red, green and blue differences).</summary>
  Public Function ClosestACI(ByVal SysClr As System.Drawing.Color) As Short
    Dim BstIdx As Short = 7, BstDst As Integer = Integer.MaxValue
    For Idx As Short = 1 To 255
      Dim AciClr As System.Drawing.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, Idx).ColorValue
      Dim Dst As Integer = (CInt(AciClr.R) - SysClr.R) ^ 2 + (CInt(AciClr.G) - SysClr.G) ^ 2 + (CInt(AciClr.B) - SysClr.B) ^ 2
      If Dst < BstDst Then BstIdx = Idx : BstDst = Dst
    Next
    Return BstIdx
  End Function
End Module
