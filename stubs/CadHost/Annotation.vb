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

  Partial Public Class Cell
    ''' <summary>The cell's text style: its own, else the drawing's current one (no value for a table in no drawing).</summary>
    Public Property TextStyleId As ObjectId?
      Get
        If _table.Database Is Nothing AndAlso _table._CellStyles(_index).IsNull Then Return Nothing
        Return _table.TextStyle(_index \ _table._CellColumns, _index Mod _table._CellColumns)
      End Get
      Set(value As ObjectId?)
        _table.SetTextStyle(_index \ _table._CellColumns, _index Mod _table._CellColumns, If(value.HasValue, value.Value, ObjectId.Null))
      End Set
    End Property
  End Class

  ''' <summary>A geometric tolerance (feature control frame): its text, place and text style.</summary>
  Partial Public Class FeatureControlFrame
    Public Property Dimtxsty As ObjectId
    Public Sub New()
    End Sub
    Public Overrides ReadOnly Property GeometricExtents As Extents3d
      Get
        Return BoxOf(Location)
      End Get
    End Property
    Public Overrides Sub TransformBy(transform As Matrix3d)
      Location = Location.TransformBy(transform)
    End Sub
  End Class


  ''' <summary>
  ''' A field: its code (%&lt;\AcObjProp Object(%&lt;\_ObjId N&gt;%).Property&gt;%, %&lt;\AcExpr expression \f "%lu2"&gt;%,
  ''' %&lt;\_ObjId N&gt;%, with text round them) and the value Evaluate works out from the drawing. An
  ''' annotation keeps its field in its extension dictionary, ACAD_FIELD, under TEXT.
  ''' </summary>
  Partial Public Class Field
    Friend _Text As String
    Public Function GetFieldCode() As String
      Return _Code
    End Function
    ''' <summary>The evaluated text; Nothing until evaluated, or when the code names an object that is not there.</summary>
    Public ReadOnly Property Value As Object
      Get
        Return _Text
      End Get
    End Property
    Public Function GetStringValue() As String
      Return If(_Text, "")
    End Function
    ''' <summary>The drawing a field being evaluated reads its variables and properties from.</summary>
    <ThreadStatic> Private Shared _EvalDb As Database
    Public Sub Evaluate()
      Try
        _EvalDb = If(Database, HostApplicationServices.WorkingDatabase)
        _Text = Expand(_Code)
      Catch ex As System.Exception
        _Text = Nothing
      End Try
      ' The annotation whose text this field is (field, ACAD_FIELD, extension dictionary, entity) shows the new value.
      Dim Ent As Entity = TryCast(Owner(Owner(Owner(Me))), Entity)
      If Ent IsNot Nothing AndAlso _Text IsNot Nothing Then
        Database.TransactionManager.TopTransaction?.OpenForWrite(Ent)
        Ent.FieldText = _Text
      End If
    End Sub
    Private Shared Function Owner(obj As DBObject) As DBObject
      Dim Id As ObjectId
      If obj Is Nothing OrElse obj.Slot Is Nothing OrElse Not obj.Database.TryGetObjectId(obj._OwnerHandle, Id) Then Return Nothing
      Return obj.Database.RawObject(Id)
    End Function
    ''' <summary>The fields inside this one's code (each %&lt;...&gt;% at the outer level), evaluated.</summary>
    Public Function GetChildren() As Field()
      Dim Lst As New List(Of Field)
      Dim Body As String = _Code
      If Body.StartsWith("%<") AndAlso Body.EndsWith(">%") AndAlso MatchEnd(Body, 0) = Body.Length - 2 Then Body = Body.Substring(2, Body.Length - 4)
      Dim i As Integer = Body.IndexOf("%<")
      While i >= 0
        Dim j As Integer = MatchEnd(Body, i)
        If j < 0 Then Exit While
        Dim Child As New Field(Body.Substring(i, j + 2 - i))
        Child.Evaluate()
        ' A field in a drawing owns its children there, as objects of their own.
        If Slot IsNot Nothing Then Database.AddObject(Child, Slot.Handle)
        Lst.Add(Child)
        i = Body.IndexOf("%<", j + 2)
      End While
      Return Lst.ToArray
    End Function

    ''' <summary>The index of the "&gt;%" that closes the "%&lt;" at start (nested fields counted); -1 if none.</summary>
    Private Shared Function MatchEnd(s As String, start As Integer) As Integer
      Dim Depth As Integer = 0, i As Integer = start
      While i < s.Length - 1
        If s(i) = "%"c AndAlso s(i + 1) = "<"c Then
          Depth += 1 : i += 2
        ElseIf s(i) = ">"c AndAlso s(i + 1) = "%"c Then
          Depth -= 1
          If Depth = 0 Then Return i
          i += 2
        Else
          i += 1
        End If
      End While
      Return -1
    End Function

    ''' <summary>The text with each field in it replaced by its value.</summary>
    Friend Shared Function Expand(s As String) As String
      Dim Sb As New System.Text.StringBuilder
      Dim i As Integer = 0
      While i < s.Length
        Dim k As Integer = s.IndexOf("%<", i)
        If k < 0 Then Sb.Append(s.Substring(i)) : Exit While
        Dim j As Integer = MatchEnd(s, k)
        If j < 0 Then Sb.Append(s.Substring(i)) : Exit While
        Sb.Append(s.Substring(i, k - i))
        Sb.Append(EvalOne(s.Substring(k + 2, j - k - 2)))
        i = j + 2
      End While
      Return Sb.ToString
    End Function

    ''' <summary>One field's body (without %&lt; and &gt;%): \_ObjId, \AcObjProp or \AcExpr, with an optional \f format.</summary>
    Private Shared Function EvalOne(body As String) As String
      Dim Fmt As String = ""
      Dim f As Integer = body.LastIndexOf("\f """)
      If f >= 0 AndAlso body.IndexOf(">%", f) < 0 Then
        Fmt = body.Substring(f + 4).TrimEnd.TrimEnd(""""c)
        body = body.Substring(0, f).TrimEnd
      End If
      If body.StartsWith("\_ObjId ") Then Return body.Substring(8).Trim
      If body.StartsWith("\AcObjProp ") Then
        Dim Rest As String = body.Substring(11).Trim
        If Not Rest.StartsWith("Object(") Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        Dim CloseAt As Integer = Rest.LastIndexOf(").")
        Dim IdTxt As String = Expand(Rest.Substring(7, CloseAt - 7)).Trim
        Dim PrpNam As String = Rest.Substring(CloseAt + 2).Trim
        Dim Id As New ObjectId(New IntPtr(Long.Parse(IdTxt, CultureInfo.InvariantCulture)))
        If Id.IsNull OrElse Id.IsErased Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        Dim Obj As Object = Id.Slot.Obj
        ' Properties go by the host's automation names: a multiline text's TextString is its contents.
        Dim Prp As Reflection.PropertyInfo = Obj.GetType.GetProperty(PrpNam)
        Dim Val As Object
        If Prp IsNot Nothing Then
          Val = Prp.GetValue(Obj)
        ElseIf PrpNam = "TextString" AndAlso TypeOf Obj Is Entity Then
          Val = CType(Obj, Entity).FieldText
        Else
          Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        End If
        Return Formatted(Val, Fmt)
      End If
      If body.StartsWith("\AcVar ") Then
        ' A drawing property (CustomDP.Name: a custom one) or a system variable.
        Dim VarNam As String = body.Substring(7).Trim
        Dim Val As Object = Nothing
        If VarNam.StartsWith("CustomDP.") Then
          Dim Key As String = VarNam.Substring(9)
          For Each E As DictionaryEntry In _EvalDb.SummaryInfo._Custom
            If String.Equals(CStr(E.Key), Key, StringComparison.OrdinalIgnoreCase) Then Val = E.Value
          Next
          If Val Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
        Else
          Val = Bricscad.ApplicationServices.Application.GetSystemVariable(VarNam)
        End If
        Return Formatted(Val, Fmt)
      End If
      If body.StartsWith("\AcExpr ") Then
        Dim Expr As String = Expand(body.Substring(8)).Trim
        Dim Val As Object = New System.Data.DataTable().Compute(Expr, "")
        Return Formatted(Val, Fmt)
      End If
      Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
    End Function

    ''' <summary>A value in the field's format: %luN gives a decimal number, %prN of N places (zeros kept), %ct8[f] times f, %ps[prefix,suffix] between the two; no format, the value as it is.</summary>
    Private Shared Function Formatted(val As Object, fmt As String) As String
      ' %tc1 to %tc4: the text in upper, lower, sentence or title case.
      If fmt.StartsWith("%tc") Then
        Dim Txt As String = Convert.ToString(val, CultureInfo.InvariantCulture)
        Select Case fmt
          Case "%tc1" : Return Txt.ToUpperInvariant
          Case "%tc2" : Return Txt.ToLowerInvariant
          Case "%tc3" : Return If(Txt = "", "", Txt.Substring(0, 1).ToUpperInvariant & Txt.Substring(1).ToLowerInvariant)
          Case "%tc4" : Return CultureInfo.InvariantCulture.TextInfo.ToTitleCase(Txt.ToLowerInvariant)
        End Select
        Return Txt
      End If
      Dim M As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(fmt, "%lu\d%pr(\d)|%lu(\d)")
      If IsNumeric(val) AndAlso fmt <> "" Then
        Dim Prc As Integer = 6, Dig As Char = "#"c
        If M.Success AndAlso M.Groups(1).Success Then Prc = CInt(M.Groups(1).Value) : Dig = "0"c
        Dim Fac As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(fmt, "%ct8\[([^\]]*)\]")
        Dim Fix As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(fmt, "%ps\[([^,\]]*),([^\]]*)\]")
        Dim Num As Double = CDbl(val) * If(Fac.Success, Double.Parse(Fac.Groups(1).Value, NumberStyles.Any, CultureInfo.InvariantCulture), 1)
        Return Fix.Groups(1).Value & Num.ToString("0." & New String(Dig, Prc), CultureInfo.InvariantCulture) & Fix.Groups(2).Value
      End If
      If TypeOf val Is Double Then Return CDbl(val).ToString(CultureInfo.InvariantCulture)
      Return Convert.ToString(val, CultureInfo.InvariantCulture)
    End Function
  End Class

  Partial Public Class Entity
    ''' <summary>The entity's text as the host shows it (texts, multiline texts, dimensions); Nothing for others.</summary>
    Friend Property FieldText As String
      Get
        If TypeOf Me Is MText Then Return CType(Me, MText).Contents
        If TypeOf Me Is DBText Then Return CType(Me, DBText).TextString
        If TypeOf Me Is Dimension Then Return CType(Me, Dimension).DimensionText
        Return Nothing
      End Get
      Set(value As String)
        If TypeOf Me Is MText Then CType(Me, MText).Contents = value
        If TypeOf Me Is DBText Then CType(Me, DBText).TextString = value
        If TypeOf Me Is Dimension Then CType(Me, Dimension).DimensionText = value
      End Set
    End Property
    ''' <summary>
    ''' True when the entity's text is a field: one set by SetField, or field codes in its text (the
    ''' host makes those into the entity's field, as it does when the text is written).
    ''' </summary>
    Public ReadOnly Property HasFields As Boolean
      Get
        If FieldId() <> ObjectId.Null Then Return True
        Dim Txt As String = FieldText
        If Slot Is Nothing OrElse Txt Is Nothing OrElse Not Txt.Contains("%<\") Then Return False
        Dim NewFld As New Field(Txt)
        SetField(NewFld)
        Return True
      End Get
    End Property
    Private Function FieldId() As ObjectId
      If ExtensionDictionary.IsNull Then Return ObjectId.Null
      Dim Ext As DBDictionary = CType(Database.RawObject(ExtensionDictionary), DBDictionary)
      If Not Ext.Contains("ACAD_FIELD") Then Return ObjectId.Null
      Dim Fds As DBDictionary = CType(Database.RawObject(Ext.GetAt("ACAD_FIELD")), DBDictionary)
      Return If(Fds.Contains("TEXT"), Fds.GetAt("TEXT"), ObjectId.Null)
    End Function
    ''' <summary>Makes the field the entity's text: kept in its extension dictionary (ACAD_FIELD, TEXT), its value shown.</summary>
    Public Function SetField(field As Field) As ObjectId
      If Slot Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      CreateExtensionDictionary()
      Dim Ext As DBDictionary = CType(Database.RawObject(ExtensionDictionary), DBDictionary)
      Dim Fds As DBDictionary
      If Ext.Contains("ACAD_FIELD") Then
        Fds = CType(Database.RawObject(Ext.GetAt("ACAD_FIELD")), DBDictionary)
      Else
        Fds = New DBDictionary
        Ext.SetAt("ACAD_FIELD", Fds)
      End If
      Dim Id As ObjectId = Fds.SetAt("TEXT", field)
      If field.Value Is Nothing Then field.Evaluate()
      If field.Value IsNot Nothing Then FieldText = field.GetStringValue
      Return Id
    End Function
  End Class

  Partial Public Class Table
    ''' <summary>The top-left corner of the cell, in the drawing.</summary>
    Friend Function CellCorner(row As Integer, column As Integer) As Point3d
      Dim Loc As New Point3d(Position.X + _ColumnWidths.Take(column).Sum, Position.Y - _RowHeights.Take(row).Sum, Position.Z)
      Return Loc.TransformBy(Matrix3d.Rotation(Rotation, Vector3d.ZAxis, Position))
    End Function
    ''' <summary>
    ''' Draws the table again into its block (*T and its handle): a multiline text for each cell, row
    ''' by row, at the cell's corner. The block's texts are kept and rewritten when the table's size
    ''' is unchanged, as the host keeps them, so ids of texts in the block stay good.
    ''' </summary>
    Friend Sub DrawTableBlock()
      FitTexts()
      Dim Nc As Integer = _ColumnWidths.Count, Nr As Integer = _RowHeights.Count
      Dim BlkRec As BlockTableRecord
      If BlockTableRecord.IsNull OrElse BlockTableRecord.IsErased Then
        Dim Blt As BlockTable = CType(Database.RawObject(Database.BlockTableId), BlockTable)
        BlkRec = New BlockTableRecord With {.Name = "*T" & Handle.ToString}
        BlockTableRecord = Blt.Add(BlkRec)
      Else
        BlkRec = CType(Database.RawObject(BlockTableRecord), BlockTableRecord)
      End If
      Dim Olds As List(Of ObjectId) = BlkRec.ToList
      If Olds.Count <> Nr * Nc Then
        For Each Old As ObjectId In Olds
          Database.RawObject(Old)._Erased = True
        Next
        Olds.Clear()
      End If
      For r As Integer = 0 To Nr - 1
        For c As Integer = 0 To Nc - 1
          Dim Mt As MText
          If Olds.Count > 0 Then
            Mt = CType(Database.RawObject(Olds(r * Nc + c)), MText)
            Database.TransactionManager.TopTransaction?.OpenForWrite(Mt)
          Else
            Mt = New MText
            BlkRec.AppendEntity(Mt)
          End If
          Mt.Contents = _CellTexts(r * Nc + c) : Mt.Location = CellCorner(r, c) : Mt.TextHeight = TextHeight(r, c)
          Mt.Rotation = Rotation : Mt.Width = _ColumnWidths(c) : Mt.Attachment = AttachmentPoint.TopLeft
        Next
      Next
    End Sub
  End Class

  Partial Public Class Cell
    ''' <summary>The point the cell's text is placed by: its top-left corner.</summary>
    Public ReadOnly Property AttachmentPoint As Point3d
      Get
        Return _table.CellCorner(_index \ _table._CellColumns, _index Mod _table._CellColumns)
      End Get
    End Property
  End Class

  Partial Public Class MText
    ''' <summary>Whether a mask is drawn behind the text.</summary>
    Public Property BackgroundFill As Boolean
    ''' <summary>The mask's colour (when UseBackgroundColor is off).</summary>
    Public Property BackgroundFillColor As Teigha.Colors.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, 1)
    ''' <summary>How far the mask reaches round the text, as a factor of the text height (1 to 5).</summary>
    Public Property BackgroundScaleFactor As Double = 1.5
    ''' <summary>Whether the mask takes the drawing's background colour.</summary>
    Public Property UseBackgroundColor As Boolean
  End Class

  Partial Public Class Dimension
    ''' <summary>The fill behind the dimension's text: 0 none, 1 the background colour, 2 the colour Dimtfillclr.</summary>
    Public Property Dimtfill As Integer
    Public Property Dimtfillclr As Teigha.Colors.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByBlock, 0)
  End Class

  Partial Public Class MLeader
    ''' <summary>Where the content block sits: at the end of the first leader line (the origin with no lines).</summary>
    Public ReadOnly Property BlockPosition As Point3d
      Get
        If _LineSizes.Count = 0 OrElse _LineSizes(0) = 0 Then Return Point3d.Origin
        Return GetLastVertex(0)
      End Get
    End Property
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
    ''' <summary>Adds DIMTXSTY (the text style of new dimensions, by name) and DIMSCALE (their overall scale) to the host's variables, once.</summary>
    Friend Shared Function AddDimensionVars() As Boolean
      If _vars Is Nothing Then Return False
      If Not _vars.ContainsKey("DIMTXSTY") Then _vars("DIMTXSTY") = "Standard"
      If Not _vars.ContainsKey("DIMSCALE") Then _vars("DIMSCALE") = 1.0
      Return True
    End Function
  End Class

  Partial Public Class Document
    ' The variables are added when the first document is made: by then the host's variables stand
    ' (a field of Application itself here would start before them, this file coming first).
    Private Shared ReadOnly _DimensionVars As Boolean = Application.AddDimensionVars()
  End Class

End Namespace

Namespace Bricscad.Windows

  ''' <summary>The host's colour picker, shown as the plain colour dialog: the colour chosen comes back as a true colour.</summary>
  Public Class ColorDialog
    <Flags>
    Public Enum ColorTabs
      IndexTab = 1
      TrueColorTab = 2
      ColorBookTab = 4
      AciPalette = 1
      TrueColorPalette = 2
      ColorBookPalette = 4
      ACITab = 1
    End Enum
    Public Property Color As Teigha.Colors.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByLayer, 256)
    Public Sub SetDialogTabs(value As ColorTabs)
      _Tabs = value
    End Sub
    Public Function ShowDialog() As System.Windows.Forms.DialogResult
      Using Dlg As New System.Windows.Forms.ColorDialog With {.FullOpen = (_Tabs And ColorTabs.TrueColorTab) <> 0, .Color = Color.ColorValue}
        Dim Res As System.Windows.Forms.DialogResult = Dlg.ShowDialog
        If Res = System.Windows.Forms.DialogResult.OK Then Color = Teigha.Colors.Color.FromColor(Dlg.Color)
        Return Res
      End Using
    End Function
  End Class

End Namespace
