' Stand-in for the CAD host (Teigha.*, Bricscad.Runtime): the members that the plug-in's annotation,
' field and multiline text work (AnnCmdUtils, MtxCmdUtils, SupGenObjectId ...) calls: cell texts of
' tables, the host's distance converter, the defined height of a multiline text, hatch loops and
' multileader vertices.
Imports System.Globalization
Imports Teigha.Runtime
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

  ''' <summary>How a cell's text is given back (the stand-in keeps no field codes in cells, so all give the text).</summary>
  Public Enum FormatOption
    FormatOptionNone = 0
    ForEditing = 1
    ForExpression = 2
    UseMaximumPrecision = 4
    IgnoreMtextFormat = 8
  End Enum

  Partial Public Class Cell
    Public Function GetTextString(nOption As FormatOption) As String
      Return TextString
    End Function
  End Class

  Partial Public Class Table
    Public Sub SetTextString(row As Integer, column As Integer, value As String)
      Cells(row, column).TextString = value
    End Sub
  End Class

  Partial Public Class MText
    Private _Height As Double
    ''' <summary>The defined height of the text's box (0 for no set height).</summary>
    Public Property Height As Double
      Get
        Return _Height
      End Get
      Set(value As Double)
        _Height = value
      End Set
    End Property
  End Class

  Partial Public Class Dimension
    ''' <summary>The block that draws the dimension (Null until one is made for it).</summary>
    Public Property DimBlockId As ObjectId
  End Class

  ''' <summary>A masking frame: it hides what lies beneath its boundary (kept closed, in its plane).</summary>
  Partial Public Class Wipeout
    Inherits Entity
    Friend _Boundary As New List(Of Point3d)
    Public Sub New()
    End Sub
    ''' <summary>The frame's boundary from its points (a last point equal to the first closes it and is dropped).</summary>
    Public Sub SetFrom(points As Point2dCollection, normal As Vector3d)
      _Boundary = points.Select(Function(p) New Point3d(p.X, p.Y, 0)).ToList
      If _Boundary.Count > 1 AndAlso _Boundary(0).IsEqualTo(_Boundary(_Boundary.Count - 1)) Then _Boundary.RemoveAt(_Boundary.Count - 1)
    End Sub
    Public Function GetVertices() As Point2dCollection
      Return New Point2dCollection(_Boundary.Select(Function(p) New Point2d(p.X, p.Y)).ToArray)
    End Function
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "WIPEOUT"
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(_Boundary.ToArray)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      _Boundary = _Boundary.Select(Function(p) p.TransformBy(transform)).ToList
    End Sub
  End Class

  Partial Public Class TextStyleTableRecord
    ''' <summary>True for a style of shapes (a shape file), not of text.</summary>
    Public Property IsShapeFile As Boolean
  End Class

  Partial Public Class DimStyleTableRecord
    ''' <summary>The text style of the dimension style's texts.</summary>
    Public Property Dimtxsty As ObjectId
  End Class

  Public Enum RowType
    UnknownRow = 0
    DataRow = 1
    TitleRow = 2
    HeaderRow = 4
  End Enum

  Partial Public Class TableStyle
    ''' <summary>The text styles of the row types: unknown, data, title and header rows, in that order.</summary>
    Friend _RowStyles As New List(Of ObjectId) From {ObjectId.Null, ObjectId.Null, ObjectId.Null, ObjectId.Null}
    Private Shared Function RowSlot(rowType As RowType) As Integer
      Return Array.IndexOf(New RowType() {RowType.UnknownRow, RowType.DataRow, RowType.TitleRow, RowType.HeaderRow}, rowType)
    End Function
    Public Function TextStyle(rowType As RowType) As ObjectId
      Return _RowStyles(RowSlot(rowType))
    End Function
    Public Sub SetTextStyle(stringVal As ObjectId, rowTypes As Integer)
      For Each Rt As RowType In {RowType.UnknownRow, RowType.DataRow, RowType.TitleRow, RowType.HeaderRow}
        If Rt = CType(rowTypes, RowType) OrElse (CInt(Rt) <> 0 AndAlso (rowTypes And CInt(Rt)) <> 0) Then _RowStyles(RowSlot(Rt)) = stringVal
      Next
    End Sub
  End Class

  Partial Public Class Table
    ''' <summary>The cells' own text styles, row by row (Null: the cell follows the table style).</summary>
    Friend _CellStyles As New List(Of ObjectId)
  End Class

  Partial Public Class Cell
    ''' <summary>The cell's own text style; no value where it follows the table style.</summary>
    Public Property TextStyleId As ObjectId?
      Get
        If _index < _table._CellStyles.Count AndAlso Not _table._CellStyles(_index).IsNull Then Return _table._CellStyles(_index)
        Return Nothing
      End Get
      Set(value As ObjectId?)
        While _table._CellStyles.Count <= _index
          _table._CellStyles.Add(ObjectId.Null)
        End While
        _table._CellStyles(_index) = If(value.HasValue, value.Value, ObjectId.Null)
      End Set
    End Property
  End Class

  ''' <summary>A geometric tolerance (feature control frame): its text, place and text style.</summary>
  Partial Public Class FeatureControlFrame
    Inherits Entity
    Public Property Text As String = ""
    Public Property Location As Point3d
    Public Property Dimtxsty As ObjectId
    Public Sub New()
    End Sub
    Friend Overrides ReadOnly Property DxfName As String
      Get
        Return "TOLERANCE"
      End Get
    End Property
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(Location)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Location = Location.TransformBy(transform)
    End Sub
  End Class

  Partial Public Class Database
    ''' <summary>Keeps the drawing's preview picture as it is when the drawing is saved.</summary>
    Public Property RetainOriginalThumbnailBitmap As Boolean
  End Class

  Partial Public Class Hatch
    Public Function GetPlane() As Plane
      Return New Plane(New Point3d(0, 0, Elevation), Normal)
    End Function
    Public Function LoopTypeAt(loopIndex As Integer) As HatchLoopTypes
      Return CType(_LoopTypes(loopIndex), HatchLoopTypes)
    End Function
    ''' <summary>The loop's boundary as bulge vertices: a polyline's own vertices, other curves by their ring of points.</summary>
    Public Function GetLoopAt(loopIndex As Integer) As HatchLoop
      Dim Lop As New HatchLoop
      Dim First As Integer = _LoopSizes.Take(loopIndex).Sum
      For i As Integer = First To First + _LoopSizes(loopIndex) - 1
        Dim Crv As Curve = CType(_Boundary(i).Slot.Obj, Curve)
        If TypeOf Crv Is Polyline Then
          Dim Pl As Polyline = CType(Crv, Polyline)
          For v As Integer = 0 To Pl.NumberOfVertices - 1
            Lop.Polyline.Add(New BulgeVertex(Pl.GetPoint2dAt(v), Pl.GetBulgeAt(v)))
          Next
        Else
          For Each p As Point3d In Region.Ring(Crv)
            Lop.Polyline.Add(New BulgeVertex(New Point2d(p.X, p.Y), 0))
          Next
        End If
      Next
      Return Lop
    End Function
  End Class

  Partial Public Class MLeader
    ''' <summary>The indexes of the leaders (here one leader per leader line).</summary>
    Public Function GetLeaderIndexes() As ArrayList
      Return New ArrayList(Enumerable.Range(0, _LineSizes.Count).ToArray)
    End Function
    Public Function GetVertex(leaderLineIndex As Integer, index As Integer) As Point3d
      If index < 0 OrElse index >= _LineSizes(leaderLineIndex) Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidIndex)
      Return _Pts(_LineSizes.Take(leaderLineIndex).Sum + index)
    End Function
    Public Sub SetFirstVertex(leaderLineIndex As Integer, point As Point3d)
      _Pts(_LineSizes.Take(leaderLineIndex).Sum) = point
    End Sub
  End Class

End Namespace

Namespace Bricscad.Runtime

  Public Enum DistanceUnitFormat
    Current = 0
    Scientific = 1
    [Decimal] = 2
    Engineering = 3
    Architectural = 4
    Fractional = 5
  End Enum

  ''' <summary>The host's conversion of distances to and from text in its unit formats (inches for architectural and engineering).</summary>
  Public NotInheritable Class Converter
    Private Sub New()
    End Sub

    Public Shared Function DistanceToString(value As Double, format As DistanceUnitFormat, precision As Integer) As String
      Dim Inv As CultureInfo = CultureInfo.InvariantCulture
      Select Case format
        Case DistanceUnitFormat.Scientific
          Return value.ToString("0." & New String("0"c, Math.Max(precision, 0)) & "E+00", Inv)
        Case DistanceUnitFormat.Fractional
          Return Fraction(value, precision)
        Case DistanceUnitFormat.Architectural
          Dim Sgn As String = If(value < 0, "-", "")
          Dim Inches As Double = Math.Abs(value)
          Dim Feet As Integer = CInt(Math.Floor(Inches / 12))
          Dim Rest As String = Fraction(Inches - Feet * 12, precision)
          If Rest = "12" Then Feet += 1 : Rest = "0"
          Return Sgn & Feet & "'-" & Rest & """"
        Case DistanceUnitFormat.Engineering
          Dim Sgn As String = If(value < 0, "-", "")
          Dim Inches As Double = Math.Abs(value)
          Dim Feet As Integer = CInt(Math.Floor(Inches / 12))
          Return Sgn & Feet & "'-" & (Inches - Feet * 12).ToString("F" & Math.Max(precision, 0), Inv) & """"
        Case Else
          Return value.ToString("F" & Math.Max(precision, 0), Inv)
      End Select
    End Function

    ''' <summary>A number as whole and fraction, the fraction in steps of 1/2^precision, reduced: 1.5 gives "1 1/2".</summary>
    Private Shared Function Fraction(value As Double, precision As Integer) As String
      Dim Den As Integer = CInt(2 ^ Math.Max(Math.Min(precision, 8), 0))
      Dim Sgn As String = If(value < 0, "-", "")
      Dim Steps As Long = CLng(Math.Round(Math.Abs(value) * Den))
      Dim Whole As Long = Steps \ Den, Num As Long = Steps Mod Den
      If Num = 0 Then Return Sgn & Whole
      Dim D As Long = Den
      While Num Mod 2 = 0
        Num \= 2 : D \= 2
      End While
      Return Sgn & If(Whole > 0, Whole & " ", "") & Num & "/" & D
    End Function

    ''' <summary>A distance from text: a number, a fraction ("1 1/2", "3/4"), or feet and inches ("1'-6 1/2""", "18""").</summary>
    Public Shared Function StringToDistance(value As String, format As DistanceUnitFormat) As Double
      Dim Txt As String = value.Trim
      Dim Neg As Boolean = Txt.StartsWith("-")
      If Neg Then Txt = Txt.Substring(1)
      Dim Feet As Double = 0
      Dim Q As Integer = Txt.IndexOf("'"c)
      If Q >= 0 Then
        Feet = ParseFraction(Txt.Substring(0, Q))
        Txt = Txt.Substring(Q + 1).TrimStart("-"c, " "c)
      End If
      Txt = Txt.TrimEnd(""""c).Trim
      Dim Inches As Double = If(Txt = "", 0, ParseFraction(Txt))
      Dim Result As Double = Feet * 12 + Inches
      Return If(Neg, -Result, Result)
    End Function

    Private Shared Function ParseFraction(txt As String) As Double
      Dim Sum As Double = 0
      For Each Part As String In txt.Trim.Split(New Char() {" "c, "-"c}, StringSplitOptions.RemoveEmptyEntries)
        Dim Sl As Integer = Part.IndexOf("/"c)
        If Sl > 0 Then
          Sum += Double.Parse(Part.Substring(0, Sl), CultureInfo.InvariantCulture) / Double.Parse(Part.Substring(Sl + 1), CultureInfo.InvariantCulture)
        Else
          Sum += Double.Parse(Part, CultureInfo.InvariantCulture)
        End If
      Next
      Return Sum
    End Function
  End Class

End Namespace

Namespace Bricscad.ApplicationServices

  Partial Public NotInheritable Class Application
    ''' <summary>Adds DIMTXSTY (the text style of new dimensions, by name) to the host's variables, once.</summary>
    Friend Shared Function A5AddVars() As Boolean
      If _vars Is Nothing Then Return False
      If Not _vars.ContainsKey("DIMTXSTY") Then _vars("DIMTXSTY") = "Standard"
      Return True
    End Function
  End Class

  Partial Public Class Document
    ' The variables are added when the first document is made: by then the host's variables stand
    ' (a field of Application itself here would start before them, this file coming first).
    Private Shared ReadOnly _A5Vars As Boolean = Application.A5AddVars()
  End Class

End Namespace
