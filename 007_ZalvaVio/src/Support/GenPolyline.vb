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
End Module
