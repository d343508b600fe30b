' Stand-in for the CAD host's .NET API: a placed PDF page's extents, from the
' page's media box in its file (PDF points, 72 to the drawing unit) at the reference's scale and
' rotation about its position, the lower left corner.
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

  Partial Public Class PdfDefinition
    ''' <summary>The page's width and height in drawing units: the ItemName-th page's /MediaBox (or the one it inherits) over 72.</summary>
    Friend Function PageSize() As Vector2d
      Dim Txt As String = Text.Encoding.GetEncoding(28591).GetString(IO.File.ReadAllBytes(SourceFileName))
      Dim BoxPat As String = "/MediaBox\s*\[\s*([-\d.]+)\s+([-\d.]+)\s+([-\d.]+)\s+([-\d.]+)\s*\]"
      Dim Pages As List(Of String) = Text.RegularExpressions.Regex.Matches(Txt, "\d+\s+\d+\s+obj(.*?)endobj", Text.RegularExpressions.RegexOptions.Singleline).
        Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value).
        Where(Function(b) Text.RegularExpressions.Regex.IsMatch(b, "/Type\s*/Page(?![s\w])")).ToList
      Dim Box As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(Pages(CInt(ItemName) - 1), BoxPat)
      If Not Box.Success Then Box = Text.RegularExpressions.Regex.Match(Txt, BoxPat)
      Dim Num = Function(i As Integer) Double.Parse(Box.Groups(i).Value, Globalization.CultureInfo.InvariantCulture)
      Return New Vector2d((Num(3) - Num(1)) / 72, (Num(4) - Num(2)) / 72)
    End Function
  End Class

  Partial Public Class PdfReference
    ''' <summary>The page's frame placed: from the position, its size scaled and turned by the rotation.</summary>
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Dim Siz As Vector2d = CType(DefinitionId.Slot.Obj, PdfDefinition).PageSize
        Dim Xv As New Vector3d(Siz.X * ScaleFactors.X * Math.Cos(Rotation), Siz.X * ScaleFactors.X * Math.Sin(Rotation), 0)
        Dim Yv As New Vector3d(-Siz.Y * ScaleFactors.Y * Math.Sin(Rotation), Siz.Y * ScaleFactors.Y * Math.Cos(Rotation), 0)
        Return BoxOf(Position, Position + Xv, Position + Xv + Yv, Position + Yv)
      End Get
    End Property
  End Class

End Namespace
