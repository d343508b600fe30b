''' <summary>
''' Line weights as text: the host keeps a weight in hundredths of a millimetre (25 = 0.25 mm) or as
''' ByLayer (-1), ByBlock (-2) and Default (-3).
''' </summary>
Public Module SupExtWeights

  ''' <summary>The weight of a text such as "0.25", "0.25mm", "0.010""", "ByLayer"; Default (-3) for a text that is none of these.</summary>
  Public Function WeightIndex(ByVal LwtStr As String) As Integer
    Dim LwtTxt As String = LwtStr.Trim.ToUpper
    Select Case LwtTxt
      Case "BYLAYER" : Return LineWeight.ByLayer
      Case "BYBLOCK" : Return LineWeight.ByBlock
      Case "DEFAULT", "" : Return LineWeight.ByLineWeightDefault
    End Select
    Dim LwtInc As Boolean = LwtTxt.EndsWith("""") OrElse LwtTxt.EndsWith("IN")
    Dim LwtVal As Double
    If Not Double.TryParse(LwtTxt.Replace("MM", "").Replace("""", "").Replace("IN", "").Trim, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, LwtVal) Then Return LineWeight.ByLineWeightDefault
    If LwtInc Then LwtVal *= 25.4
    Return CInt(Math.Round(LwtVal * 100))
  End Function

  ''' <summary>The text of a weight: LwtUni 0 in inches, other values in millimetres; with LwtSfx the unit follows ("mm" or """").</summary>
  Public Function WeightToString(ByVal LwtVal As Integer, ByVal LwtUni As Integer, ByVal LwtSfx As Boolean) As String
    Select Case LwtVal
      Case LineWeight.ByLayer : Return "ByLayer"
      Case LineWeight.ByBlock : Return "ByBlock"
      Case LineWeight.ByLineWeightDefault : Return "Default"
    End Select
    If LwtUni = 0 Then
      Return (LwtVal / 2540).ToString("0.000", Globalization.CultureInfo.InvariantCulture) & If(LwtSfx, """", "")
    End If
    Return (LwtVal / 100).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & If(LwtSfx, "mm", "")
  End Function

  ''' <summary>The texts of "Default" and the host's standard weights (see WeightToString for LwtUni), thinnest first.</summary>
  Public Function WeightList(ByVal LwtUni As Integer) As List(Of String)
    Dim LwtLst As New List(Of String) From {"Default"}
    For Each LwtVal As Integer In {0, 5, 9, 13, 15, 18, 20, 25, 30, 35, 40, 50, 53, 60, 70, 80, 90, 100, 106, 120, 140, 158, 200, 211}
      LwtLst.Add(WeightToString(LwtVal, LwtUni, False))
    Next
    Return LwtLst
  End Function

End Module
