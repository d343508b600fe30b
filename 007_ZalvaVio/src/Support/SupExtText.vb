Imports System.Drawing.Drawing2D
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>Text and multiline text helpers of the plug-in: their boxes, contents and fields, conversion to multiline text and to outlines, and text arrays read into a grid (SupGenText points here).</summary>
Public NotInheritable Class SupExtText
  ''' <summary>The corners of the text's box in its own direction: lower left, upper left, upper right, lower right.</summary>
  Private Shared Function BoxCorners(ByVal CurEnt As Entity, ByVal BasPnt As Point3d, ByVal TxtRot As Double) As List(Of Point3d)
    Dim UnRot As Matrix3d = Matrix3d.Rotation(-TxtRot, Vector3d.ZAxis, BasPnt)
    Dim TxtExt As Extents3d = CurEnt.GetTransformedCopy(UnRot).GeometricExtents
    Dim MinPnt As Point3d = TxtExt.MinPoint, MaxPnt As Point3d = TxtExt.MaxPoint
    Dim BakRot As Matrix3d = Matrix3d.Rotation(TxtRot, Vector3d.ZAxis, BasPnt)
    Return New List(Of Point3d) From {MinPnt.TransformBy(BakRot), New Point3d(MinPnt.X, MaxPnt.Y, MinPnt.Z).TransformBy(BakRot),
                                      MaxPnt.TransformBy(BakRot), New Point3d(MaxPnt.X, MinPnt.Y, MinPnt.Z).TransformBy(BakRot)}
  End Function

  ''' <summary>The corners of the text's box (lower left, upper left, upper right, lower right).</summary>
  Public Shared Function Boundary(ByVal CurTxt As DBText) As List(Of Point3d)
    Return BoxCorners(CurTxt, CurTxt.Position, CurTxt.Rotation)
  End Function

  ''' <summary>The corners of the multiline text's box (lower left, upper left, upper right, lower right).</summary>
  Public Shared Function Boundary(ByVal CurMtx As MText) As List(Of Point3d)
    Return BoxCorners(CurMtx, CurMtx.Location, CurMtx.Rotation)
  End Function

  ''' <summary>Replaces the multiline text's contents (with their format codes).</summary>
  Public Shared Sub SetContents(ByVal CurMtx As MText, ByVal TxtStr As String)
    CurMtx.Contents = If(TxtStr, "")
  End Sub

  ''' <summary>Makes the multiline text show the field expression (%&lt;\AcObjProp ...&gt;%); the host evaluates it where it can.</summary>
  Public Shared Sub SetTextAsField(ByVal CurMtx As MText, ByVal FldExp As String)
    CurMtx.Contents = FldExp
  End Sub

  ''' <summary>Multiline text (in no drawing) holding the text's string, place, height, rotation, style, layer and colour.</summary>
  Public Shared Function ToMtext(ByVal CurTxt As DBText) As MText
    Dim NewMtx As New MText
    NewMtx.SetPropertiesFrom(CurTxt)
    NewMtx.Contents = CurTxt.TextString
    NewMtx.TextHeight = CurTxt.Height
    NewMtx.Rotation = CurTxt.Rotation
    NewMtx.TextStyleId = CurTxt.TextStyleId
    NewMtx.Attachment = AttachmentPoint.BottomLeft
    NewMtx.Location = CurTxt.Position
    Return NewMtx
  End Function

  ''' <summary>
  ''' The outlines of the multiline text's letters as closed polylines (in no drawing), from the
  ''' text style's font (a sans serif one when it has none), placed as the text's box is.
  ''' </summary>
  Public Shared Function ToPolylines(ByVal CurMtx As MText) As List(Of Polyline)
    Dim RetLst As New List(Of Polyline)
    Dim FntNam As String = ""
    Dim FntSty As FontStyle = FontStyle.Regular
    If CurMtx.TextStyleId.IsValid Then
      Dim TxtSty As TextStyleTableRecord = CurMtx.TextStyleId.GetObject(OpenMode.ForRead)
      FntNam = TxtSty.Font.TypeFace
      If TxtSty.Font.Bold Then FntSty = FntSty Or FontStyle.Bold
      If TxtSty.Font.Italic Then FntSty = FntSty Or FontStyle.Italic
    End If
    Dim FntFam As FontFamily = Nothing
    Try
      If FntNam <> "" Then FntFam = New FontFamily(FntNam)
    Catch Exc As ArgumentException
    End Try
    If FntFam Is Nothing Then FntFam = FontFamily.GenericSansSerif
    If Not FntFam.IsStyleAvailable(FntSty) Then FntSty = FontStyle.Regular
    ' Drawn at an em of 100 units: a capital's height is the ascent's share of the em.
    Dim EmSize As Single = 100
    Dim CapHgt As Double = EmSize * FntFam.GetCellAscent(FntSty) / FntFam.GetEmHeight(FntSty)
    Dim LinGap As Double = EmSize * FntFam.GetLineSpacing(FntSty) / FntFam.GetEmHeight(FntSty)
    Dim PntScl As Double = CurMtx.TextHeight / CapHgt
    Dim TxtBox As List(Of Point3d) = Boundary(CurMtx)
    Dim TopLft As Point3d = TxtBox(3)
    Dim ToDwg As Matrix3d = Matrix3d.Rotation(CurMtx.Rotation, Vector3d.ZAxis, TopLft)
    Using GrpPth As New GraphicsPath
      Dim LinIdx As Integer = 0
      For Each LinStr As String In CurMtx.Text.Split(New String() {vbCrLf}, StringSplitOptions.None)
        If LinStr <> "" Then GrpPth.AddString(LinStr, FntFam, CInt(FntSty), EmSize, New PointF(0, CSng(LinIdx * LinGap)), StringFormat.GenericTypographic)
        LinIdx += 1
      Next
      If GrpPth.PointCount = 0 Then Return RetLst
      GrpPth.Flatten(Nothing, 0.5F)
      Dim PthPts() As PointF = GrpPth.PathPoints
      Dim PthTyp() As Byte = GrpPth.PathTypes
      Dim NewPln As Polyline = Nothing
      For PntIdx As Integer = 0 To PthPts.Length - 1
        If (PthTyp(PntIdx) And CByte(PathPointType.PathTypeMask)) = CByte(PathPointType.Start) Then
          NewPln = New Polyline
          NewPln.SetPropertiesFrom(CurMtx)
          NewPln.SetClosed(True)
          RetLst.Add(NewPln)
        End If
        ' Picture rows run down from the top line; the drawing's Y runs up.
        Dim DwgPnt As New Point3d(TopLft.X + PthPts(PntIdx).X * PntScl, TopLft.Y - PthPts(PntIdx).Y * PntScl, TopLft.Z)
        DwgPnt = DwgPnt.TransformBy(ToDwg)
        NewPln.AddVertexAt(NewPln.NumberOfVertices, New Point2d(DwgPnt.X, DwgPnt.Y), 0, 0, 0)
        NewPln.Elevation = TopLft.Z
      Next
    End Using
    Return RetLst
  End Function

  ''' <summary>The insertion point of a text or multiline text, half its box's width along X, and its string without format codes; False for other objects.</summary>
  Private Shared Function TextAt(ByVal CurEnt As Entity, ByRef TxtPnt As Point3d, ByRef TxtHlf As Double, ByRef TxtStr As String, ByRef TxtHgt As Double) As Boolean
    If TypeOf CurEnt Is MText Then
      Dim CurMtx As MText = CType(CurEnt, MText)
      Dim TxtBox As List(Of Point3d) = Boundary(CurMtx)
      TxtPnt = New Point3d((TxtBox(0).X + TxtBox(2).X) / 2, (TxtBox(0).Y + TxtBox(2).Y) / 2, 0)
      TxtHlf = (TxtBox.Max(Function(P) P.X) - TxtBox.Min(Function(P) P.X)) / 2
      TxtStr = CurMtx.Text : TxtHgt = CurMtx.TextHeight
      Return True
    ElseIf TypeOf CurEnt Is DBText Then
      Dim CurTxt As DBText = CType(CurEnt, DBText)
      Dim TxtBox As List(Of Point3d) = Boundary(CurTxt)
      TxtPnt = New Point3d((TxtBox(0).X + TxtBox(2).X) / 2, (TxtBox(0).Y + TxtBox(2).Y) / 2, 0)
      TxtHlf = (TxtBox.Max(Function(P) P.X) - TxtBox.Min(Function(P) P.X)) / 2
      TxtStr = CurTxt.TextString : TxtHgt = CurTxt.Height
      Return True
    End If
    Return False
  End Function

  ''' <summary>Sorted distinct values, values within the tolerance of the one before counting as one.</summary>
  Private Shared Function Bands(ByVal ValLst As IEnumerable(Of Double), ByVal ValTol As Double) As List(Of Double)
    Dim RetLst As New List(Of Double)
    For Each CurVal As Double In ValLst.OrderBy(Function(V) V)
      If RetLst.Count = 0 OrElse CurVal - RetLst(RetLst.Count - 1) > ValTol Then RetLst.Add(CurVal)
    Next
    Return RetLst
  End Function

  ''' <summary>
  ''' Reads a rectangular array of texts into a grid (first row the top): with UseLin the ids are the
  ''' lines and polylines of the table's grid and the texts inside its cells are read from the same
  ''' space; else the ids are the texts, rows and columns found from their places. Texts sharing a cell
  ''' are joined by a line break (AddRet) or a space.
  ''' </summary>
  Public Shared Function Array2Table(ByVal OidLst As List(Of ObjectId), ByVal UseLin As Boolean, ByVal AddRet As Boolean) As DataGridView
    Dim TxtLst As New List(Of Tuple(Of Point3d, String, Double, Double))
    Dim RowBnd As List(Of Double), ColBnd As List(Of Double)
    Dim TxtPnt As Point3d, TxtHlf As Double, TxtStr As String = "", TxtHgt As Double
    If UseLin Then
      Dim HorVal As New List(Of Double), VerVal As New List(Of Double)
      Dim SpcOid As ObjectId = ObjectId.Null
      For Each CurOid As ObjectId In OidLst
        Dim CurEnt As Entity = CurOid.GetObject(OpenMode.ForRead)
        SpcOid = CurEnt.OwnerId
        Dim SegLst As New List(Of Tuple(Of Point3d, Point3d))
        If TypeOf CurEnt Is Line Then
          SegLst.Add(Tuple.Create(CType(CurEnt, Line).StartPoint, CType(CurEnt, Line).EndPoint))
        ElseIf TypeOf CurEnt Is Polyline Then
          Dim CurPln As Polyline = CType(CurEnt, Polyline)
          Dim SegCnt As Integer = If(CurPln.Closed, CurPln.NumberOfVertices, CurPln.NumberOfVertices - 1)
          For VtxIdx As Integer = 0 To SegCnt - 1
            SegLst.Add(Tuple.Create(CurPln.GetPoint3dAt(VtxIdx), CurPln.GetPoint3dAt((VtxIdx + 1) Mod CurPln.NumberOfVertices)))
          Next
        End If
        For Each CurSeg In SegLst
          If Math.Abs(CurSeg.Item1.Y - CurSeg.Item2.Y) < 0.000001 Then HorVal.Add(CurSeg.Item1.Y)
          If Math.Abs(CurSeg.Item1.X - CurSeg.Item2.X) < 0.000001 Then VerVal.Add(CurSeg.Item1.X)
        Next
      Next
      RowBnd = Bands(HorVal, 0.000001)
      ColBnd = Bands(VerVal, 0.000001)
      If RowBnd.Count < 2 OrElse ColBnd.Count < 2 OrElse SpcOid.IsNull Then Return Nothing
      For Each EntOid As ObjectId In CType(SpcOid.GetObject(OpenMode.ForRead), BlockTableRecord)
        If TextAt(EntOid.GetObject(OpenMode.ForRead), TxtPnt, TxtHlf, TxtStr, TxtHgt) Then TxtLst.Add(Tuple.Create(TxtPnt, TxtStr, TxtHgt, TxtHlf))
      Next
    Else
      For Each CurOid As ObjectId In OidLst
        If TextAt(CurOid.GetObject(OpenMode.ForRead), TxtPnt, TxtHlf, TxtStr, TxtHgt) Then TxtLst.Add(Tuple.Create(TxtPnt, TxtStr, TxtHgt, TxtHlf))
      Next
      If TxtLst.Count = 0 Then Return Nothing
      ' Rows: texts whose centres lie within a text height of each other.
      Dim BndTol As Double = TxtLst.Max(Function(T) T.Item3)
      Dim RowCen As List(Of Double) = Bands(TxtLst.Select(Function(T) T.Item1.Y), BndTol)
      ' Cell borders half way between neighbouring centres.
      RowBnd = New List(Of Double) From {Double.MinValue}
      For BndIdx As Integer = 1 To RowCen.Count - 1
        RowBnd.Add((RowCen(BndIdx - 1) + RowCen(BndIdx)) / 2)
      Next
      RowBnd.Add(Double.MaxValue)
      ' Columns: texts whose boxes overlap along X, borders half way between neighbouring columns.
      ColBnd = New List(Of Double) From {Double.MinValue}
      Dim ColEnd As Double = TxtLst.Min(Function(T) T.Item1.X - T.Item4)
      For Each CurTxt In TxtLst.OrderBy(Function(T) T.Item1.X - T.Item4)
        If CurTxt.Item1.X - CurTxt.Item4 > ColEnd Then ColBnd.Add((ColEnd + CurTxt.Item1.X - CurTxt.Item4) / 2)
        ColEnd = Math.Max(ColEnd, CurTxt.Item1.X + CurTxt.Item4)
      Next
      ColBnd.Add(Double.MaxValue)
    End If
    Dim RowCnt As Integer = RowBnd.Count - 1, ColCnt As Integer = ColBnd.Count - 1
    Dim CelTxt(RowCnt - 1, ColCnt - 1) As String
    ' Texts of a cell read top down, then left to right.
    For Each CurTxt In TxtLst.OrderByDescending(Function(T) T.Item1.Y).ThenBy(Function(T) T.Item1.X)
      Dim ColIdx As Integer = -1, RowIdx As Integer = -1
      For BndIdx As Integer = 0 To ColCnt - 1
        If CurTxt.Item1.X >= ColBnd(BndIdx) AndAlso CurTxt.Item1.X < ColBnd(BndIdx + 1) Then ColIdx = BndIdx
      Next
      For BndIdx As Integer = 0 To RowCnt - 1
        If CurTxt.Item1.Y >= RowBnd(BndIdx) AndAlso CurTxt.Item1.Y < RowBnd(BndIdx + 1) Then RowIdx = RowCnt - 1 - BndIdx
      Next
      If ColIdx < 0 OrElse RowIdx < 0 Then Continue For
      If String.IsNullOrEmpty(CelTxt(RowIdx, ColIdx)) Then
        CelTxt(RowIdx, ColIdx) = CurTxt.Item2
      Else
        CelTxt(RowIdx, ColIdx) &= If(AddRet, vbCrLf, " ") & CurTxt.Item2
      End If
    Next
    Dim RetGrd As New DataGridView
    RetGrd.AllowUserToAddRows = False
    RetGrd.ColumnHeadersVisible = False
    RetGrd.ColumnCount = ColCnt
    For RowIdx As Integer = 0 To RowCnt - 1
      Dim RowVal(ColCnt - 1) As Object
      For ColIdx As Integer = 0 To ColCnt - 1
        RowVal(ColIdx) = If(CelTxt(RowIdx, ColIdx), "")
      Next
      RetGrd.Rows.Add(RowVal)
    Next
    Return RetGrd
  End Function
End Class
