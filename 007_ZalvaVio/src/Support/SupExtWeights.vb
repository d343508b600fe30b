''' <summary>
''' Line weights as text: the host keeps a weight in hundredths of a millimetre (25 = 0.25 mm) or as
''' ByLayer (-1), ByBlock (-2) and Default (-3).
''' </summary>
Public Module SupExtWeights

  ''' <summary>The weight of a text such as "0.25", "0.25mm", "0.010""", "ByLayer"; Default (-3) for a text that is none of these.</summary>
  Public Function WeightIndex(ByVal LwtStr As String) As Integer
    Dim LwtTxt As String = LwtStr.Trim.ToUpper
    Select Case LwtTxt
      Case "BYLAYER" : Return -1
      Case "BYBLOCK" : Return -2
      Case "DEFAULT", "" : Return -3
    End Select
    Dim LwtInc As Boolean = LwtTxt.EndsWith("""") OrElse LwtTxt.EndsWith("IN")
    Dim LwtVal As Double
    If Not Double.TryParse(LwtTxt.Replace("MM", "").Replace("""", "").Replace("IN", "").Trim, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, LwtVal) Then Return -3
    If LwtInc Then LwtVal *= 25.4
    Return CInt(Math.Round(LwtVal * 100))
  End Function

  ''' <summary>The text of a weight: LwtUni 0 in inches, other values in millimetres; with LwtSfx the unit follows ("mm" or """").</summary>
  Public Function WeightToString(ByVal LwtVal As Integer, ByVal LwtUni As Integer, ByVal LwtSfx As Boolean) As String
    Select Case LwtVal
      Case -1 : Return "ByLayer"
      Case -2 : Return "ByBlock"
      Case -3 : Return "Default"
    End Select
    If LwtUni = 0 Then
      Return (LwtVal / 2540).ToString("0.000", Globalization.CultureInfo.InvariantCulture) & If(LwtSfx, """", "")
    End If
    Return (LwtVal / 100).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & If(LwtSfx, "mm", "")
  End Function

End Module
