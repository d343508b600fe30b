' Stand-in for the CAD host's .NET API: the system variable DIMSCALE (the overall
' scale of dimensions, 1 in a new drawing), which the PDF image import reads for the height of a
' placed image.
Namespace Bricscad.ApplicationServices

  Partial Public Class Document
    ' Added when a drawing opens: the host's variables are made by then (this file's shared
    ' initializers may run before Application.vb's).
    Private ReadOnly _DimscaleVar As Boolean = Application.AddDimscaleVar()
  End Class

  Partial Public NotInheritable Class Application
    Friend Shared Function AddDimscaleVar() As Boolean
      If Not _vars.ContainsKey("DIMSCALE") Then _vars("DIMSCALE") = 1.0
      Return True
    End Function
  End Class

End Namespace
