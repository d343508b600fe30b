Imports ZalvaVio.GenTypeDef
''' <summary>
''' Work on the plain polyline record of GenTypeDef (DsPolylineX).
''' </summary>
Public Module GenPolyline
  ''' <summary>
  ''' Sizes the record's vertex arrays (points, bulges, widths) to hold VtxCnt vertices; with Preserve
  ''' the values already there are kept, otherwise all start empty.
  ''' </summary>
  Public Sub PolylineResizeX(ByRef PlnObj As GenTypeDef.DsPolylineX, ByVal VtxCnt As Integer, ByVal Preserve As Boolean)
    If Preserve Then
      ReDim Preserve PlnObj.VtxPts(VtxCnt - 1)
      ReDim Preserve PlnObj.HorBul(VtxCnt - 1)
      ReDim Preserve PlnObj.VerBul(VtxCnt - 1)
      ReDim Preserve PlnObj.WidBeg(VtxCnt - 1)
      ReDim Preserve PlnObj.WidEnd(VtxCnt - 1)
    Else
      ReDim PlnObj.VtxPts(VtxCnt - 1)
      ReDim PlnObj.HorBul(VtxCnt - 1)
      ReDim PlnObj.VerBul(VtxCnt - 1)
      ReDim PlnObj.WidBeg(VtxCnt - 1)
      ReDim PlnObj.WidEnd(VtxCnt - 1)
    End If
  End Sub
  ''' <summary>
  ''' Reverses the vertex order. Each segment keeps its shape: its bulge changes sign and its start
  ''' and end widths swap; for a closed polyline the closing segment stays last. False when the
  ''' record has fewer than two vertices.
  ''' </summary>
  Public Function PolylineReverseX(ByRef PlnDat As DsPolylineX) As Boolean
    If PlnDat.VtxPts Is Nothing OrElse PlnDat.VtxPts.Length < 2 Then Return False
    Dim VtxCnt As Integer = PlnDat.VtxPts.Length
    Dim OldPts() As PointXYZ = PlnDat.VtxPts.Clone
    Dim OldHor() As Double = PlnDat.HorBul, OldVer() As Double = PlnDat.VerBul
    Dim OldBeg() As Double = PlnDat.WidBeg, OldEnd() As Double = PlnDat.WidEnd
    ReDim PlnDat.VtxPts(VtxCnt - 1), PlnDat.HorBul(VtxCnt - 1), PlnDat.VerBul(VtxCnt - 1), PlnDat.WidBeg(VtxCnt - 1), PlnDat.WidEnd(VtxCnt - 1)
    For VtxIdx As Integer = 0 To VtxCnt - 1
      ' New segment VtxIdx runs over the old segment SegIdx backwards (the closing one maps to itself).
      Dim SegIdx As Integer = (2 * VtxCnt - 2 - VtxIdx) Mod VtxCnt
      PlnDat.VtxPts(VtxIdx) = OldPts(VtxCnt - 1 - VtxIdx)
      If OldHor IsNot Nothing AndAlso SegIdx < OldHor.Length Then PlnDat.HorBul(VtxIdx) = -OldHor(SegIdx)
      If OldVer IsNot Nothing AndAlso SegIdx < OldVer.Length Then PlnDat.VerBul(VtxIdx) = -OldVer(SegIdx)
      If OldEnd IsNot Nothing AndAlso SegIdx < OldEnd.Length Then PlnDat.WidBeg(VtxIdx) = OldEnd(SegIdx)
      If OldBeg IsNot Nothing AndAlso SegIdx < OldBeg.Length Then PlnDat.WidEnd(VtxIdx) = OldBeg(SegIdx)
    Next
    Return True
  End Function
End Module
