Imports Teigha.DatabaseServices

''' <summary>Dimension helpers of the plug-in (SupGenDimension points here).</summary>
Public Module SupExtDimension
  ''' <summary>
  ''' The dimension's text as multiline text (in no drawing) at its text place: its own text with
  ''' "&lt;&gt;" standing for the measurement, or the measurement alone when it has none.
  ''' </summary>
  Public Function Mtext(ByVal CurDim As Dimension) As MText
    Dim MeaStr As String = CurDim.Measurement.ToString("0.####")
    Dim NewMtx As New MText
    NewMtx.SetPropertiesFrom(CurDim)
    NewMtx.Location = CurDim.TextPosition
    NewMtx.Rotation = CurDim.TextRotation
    NewMtx.Attachment = AttachmentPoint.MiddleCenter
    NewMtx.Contents = If(CurDim.DimensionText = "", MeaStr, CurDim.DimensionText.Replace("<>", MeaStr))
    Return NewMtx
  End Function
End Module
