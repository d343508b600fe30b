' Stand-in for the CAD host (Teigha.DatabaseServices): the members that the plug-in's table and
' conversion work (TblCmdUtils, TblSortRows, TblSubSelection, Conversions) calls: a table's rows,
' columns and cell properties, its style and sub-selection, and table style text heights.
Imports Teigha.Runtime
Imports Teigha.Colors
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

  Public Enum RowType
    UnknownRow = 0
    DataRow = 1
    TitleRow = 2
    HeaderRow = 4
  End Enum

  Public Enum CellAlignment
    TopLeft = 1
    TopCenter = 2
    TopRight = 3
    MiddleLeft = 4
    MiddleCenter = 5
    MiddleRight = 6
    BottomLeft = 7
    BottomCenter = 8
    BottomRight = 9
  End Enum

  Public Enum RotationAngle
    Degrees000 = 0
    Degrees090 = 1
    Degrees180 = 2
    Degrees270 = 3
  End Enum

  ''' <summary>The cell found at a point of a table.</summary>
  Partial Public Structure TableHitTestInfo
    Public ReadOnly Property Row As Integer
    Public ReadOnly Property Column As Integer
    Friend Sub New(row As Integer, column As Integer)
      Me.Row = row : Me.Column = column
    End Sub
  End Structure

  ''' <summary>A block of cells from top row / left column to bottom row / right column (a whole table when made by Table.Cells).</summary>
  Partial Public Class CellRange
    Private _Top As Integer = -1, _Left As Integer = -1, _Bottom As Integer = -1, _Right As Integer = -1
    Friend Sub New()
    End Sub
    Public Shared Function Create(table As Table, topRow As Integer, leftColumn As Integer, bottomRow As Integer, rightColumn As Integer) As CellRange
      If topRow < 0 OrElse leftColumn < 0 OrElse bottomRow < topRow OrElse rightColumn < leftColumn OrElse
         bottomRow >= table.Rows.Count OrElse rightColumn >= table.Columns.Count Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidIndex)
      Return New CellRange(table) With {._Top = topRow, ._Left = leftColumn, ._Bottom = bottomRow, ._Right = rightColumn}
    End Function
    Public Overridable ReadOnly Property TopRow As Integer
      Get
        Return Math.Max(_Top, 0)
      End Get
    End Property
    Public Overridable ReadOnly Property LeftColumn As Integer
      Get
        Return Math.Max(_Left, 0)
      End Get
    End Property
    Public Overridable ReadOnly Property BottomRow As Integer
      Get
        Return If(_Bottom < 0, _table.Rows.Count - 1, _Bottom)
      End Get
    End Property
    Public Overridable ReadOnly Property RightColumn As Integer
      Get
        Return If(_Right < 0, _table.Columns.Count - 1, _Right)
      End Get
    End Property
    ''' <summary>The text height of the range's top left cell (the host gives it as a nullable number).</summary>
    Public Overridable ReadOnly Property TextHeight As Double?
      Get
        Return _table.TextHeight(TopRow, LeftColumn)
      End Get
    End Property
  End Class

  Partial Public Class Cell
    Inherits CellRange
    Public Overrides ReadOnly Property TopRow As Integer
      Get
        Return _index \ _table._CellColumns
      End Get
    End Property
    Public Overrides ReadOnly Property BottomRow As Integer
      Get
        Return TopRow
      End Get
    End Property
    Public Overrides ReadOnly Property LeftColumn As Integer
      Get
        Return _index Mod _table._CellColumns
      End Get
    End Property
    Public Overrides ReadOnly Property RightColumn As Integer
      Get
        Return LeftColumn
      End Get
    End Property
    Public Overrides ReadOnly Property TextHeight As Double?
      Get
        Return _table.TextHeight(TopRow, LeftColumn)
      End Get
    End Property
  End Class

  ''' <summary>A row of a table: its height.</summary>
  Partial Public Class Row
    Private ReadOnly _t As Table, _i As Integer
    Friend Sub New(t As Table, i As Integer)
      _t = t : _i = i
    End Sub
    Public Property Height As Double
      Get
        Return _t._RowHeights(_i)
      End Get
      Set(value As Double)
        If value <= 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        _t._RowHeights(_i) = value
      End Set
    End Property
  End Class

  ''' <summary>A column of a table: its width.</summary>
  Partial Public Class Column
    Private ReadOnly _t As Table, _i As Integer
    Friend Sub New(t As Table, i As Integer)
      _t = t : _i = i
    End Sub
    Public Property Width As Double
      Get
        Return _t._ColumnWidths(_i)
      End Get
      Set(value As Double)
        If value <= 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
        _t._ColumnWidths(_i) = value
      End Set
    End Property
  End Class

  Partial Public Class TableRows
    Default Public ReadOnly Property Item(index As Integer) As Row
      Get
        If index < 0 OrElse index >= Count Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidIndex)
        Return New Row(_t, index)
      End Get
    End Property
  End Class

  Partial Public Class TableColumns
    Default Public ReadOnly Property Item(index As Integer) As Column
      Get
        If index < 0 OrElse index >= Count Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidIndex)
        Return New Column(_t, index)
      End Get
    End Property
  End Class

  ''' <summary>
  ''' A table's style, cell properties (kept per cell, row by row, like the texts), rows put in or
  ''' taken out with their cells, the cell under a point, and the cells the user has sub-selected.
  ''' </summary>
  Partial Public Class Table
    Friend _TableStyle As ObjectId
    Friend _CellHeights As New List(Of Double)
    Friend _CellRotations As New List(Of RotationAngle)
    Friend _CellAligns As New List(Of CellAlignment)
    Friend _CellBackColors As New List(Of Color)
    Friend _CellContentColors As New List(Of Color)
    Friend _CellStyles As New List(Of ObjectId)
    Friend _CellBlocks As New List(Of ObjectId)
    Friend _PropColumns As Integer
    Friend _SubTop As Integer = -1, _SubLeft As Integer, _SubBottom As Integer, _SubRight As Integer

    ''' <summary>The table style; a table given none takes the drawing's "Standard" style when it has one.</summary>
    Public Property TableStyle As ObjectId
      Get
        If _TableStyle.IsNull AndAlso Database IsNot Nothing Then
          Dim sid As ObjectId = Database.TableStyleDictionaryId
          If sid.IsValid AndAlso CType(sid.Slot.Obj, DBDictionary).Contains("Standard") Then Return CType(sid.Slot.Obj, DBDictionary).GetAt("Standard")
        End If
        Return _TableStyle
      End Get
      Set(value As ObjectId)
        _TableStyle = value
      End Set
    End Property

    ''' <summary>Keeps the cell properties one per cell, row by row, after the size has changed (new cells get the defaults).</summary>
    Private Sub FitProps()
      FitTexts()
      Dim nr As Integer = _RowHeights.Count, nc As Integer = _ColumnWidths.Count, oc As Integer = Math.Max(_PropColumns, 1)
      If _CellHeights.Count = nr * nc AndAlso _PropColumns = nc Then Return
      _CellHeights = Refit(_CellHeights, nr, nc, oc, 0.0)
      _CellRotations = Refit(_CellRotations, nr, nc, oc, RotationAngle.Degrees000)
      _CellAligns = Refit(_CellAligns, nr, nc, oc, CellAlignment.TopLeft)
      _CellBackColors = Refit(_CellBackColors, nr, nc, oc, Color.FromColorIndex(ColorMethod.None, 257))
      _CellContentColors = Refit(_CellContentColors, nr, nc, oc, Color.FromColorIndex(ColorMethod.ByBlock, 0))
      _CellStyles = Refit(_CellStyles, nr, nc, oc, ObjectId.Null)
      _CellBlocks = Refit(_CellBlocks, nr, nc, oc, ObjectId.Null)
      _PropColumns = nc
    End Sub
    Private Function Refit(Of T)(old As List(Of T), nr As Integer, nc As Integer, oc As Integer, dflt As T) As List(Of T)
      Dim n As New List(Of T)
      For r As Integer = 0 To nr - 1
        For c As Integer = 0 To nc - 1
          Dim i As Integer = r * oc + c
          n.Add(If(c < _PropColumns AndAlso i < old.Count, old(i), dflt))
        Next
      Next
      Return n
    End Function
    ''' <summary>The index of a cell in the per-cell lists; a cell outside the table throws eInvalidIndex.</summary>
    Private Function CellAt(row As Integer, column As Integer) As Integer
      If row < 0 OrElse row >= _RowHeights.Count OrElse column < 0 OrElse column >= _ColumnWidths.Count Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidIndex)
      FitProps()
      Return row * _ColumnWidths.Count + column
    End Function

    Public Function RowHeight(row As Integer) As Double
      CellAt(row, 0)
      Return _RowHeights(row)
    End Function

    ''' <summary>Puts in rows of the height given before the row given (at Rows.Count: after the last); the cells below move down.</summary>
    Public Sub InsertRows(row As Integer, height As Double, rows As Integer)
      If row < 0 OrElse row > _RowHeights.Count OrElse rows < 1 OrElse height <= 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      FitProps()
      Dim nc As Integer = _ColumnWidths.Count, at As Integer = row * nc, n As Integer = rows * nc
      _RowHeights.InsertRange(row, Enumerable.Repeat(height, rows))
      _CellTexts.InsertRange(at, Enumerable.Repeat("", n))
      _CellHeights.InsertRange(at, Enumerable.Repeat(0.0, n))
      _CellRotations.InsertRange(at, Enumerable.Repeat(RotationAngle.Degrees000, n))
      _CellAligns.InsertRange(at, Enumerable.Repeat(CellAlignment.TopLeft, n))
      _CellBackColors.InsertRange(at, Enumerable.Repeat(Color.FromColorIndex(ColorMethod.None, 257), n))
      _CellContentColors.InsertRange(at, Enumerable.Repeat(Color.FromColorIndex(ColorMethod.ByBlock, 0), n))
      _CellStyles.InsertRange(at, Enumerable.Repeat(ObjectId.Null, n))
      _CellBlocks.InsertRange(at, Enumerable.Repeat(ObjectId.Null, n))
    End Sub
    ''' <summary>Takes out rows from the row given with their cells; the cells below move up.</summary>
    Public Sub DeleteRows(row As Integer, rows As Integer)
      If row < 0 OrElse rows < 1 OrElse row + rows > _RowHeights.Count Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      FitProps()
      Dim nc As Integer = _ColumnWidths.Count, at As Integer = row * nc, n As Integer = rows * nc
      _RowHeights.RemoveRange(row, rows)
      _CellTexts.RemoveRange(at, n)
      _CellHeights.RemoveRange(at, n)
      _CellRotations.RemoveRange(at, n)
      _CellAligns.RemoveRange(at, n)
      _CellBackColors.RemoveRange(at, n)
      _CellContentColors.RemoveRange(at, n)
      _CellStyles.RemoveRange(at, n)
      _CellBlocks.RemoveRange(at, n)
      If _SubTop >= _RowHeights.Count OrElse _SubBottom >= _RowHeights.Count Then _SubTop = -1
    End Sub

    ''' <summary>A cell's text height: its own, else the data row height of the table's style (0.18 without one).</summary>
    Public Function TextHeight(row As Integer, column As Integer) As Double
      Dim i As Integer = CellAt(row, column)
      Dim h As Double = _CellHeights(i)
      If h > 0 Then Return h
      Dim sid As ObjectId = TableStyle
      If sid.IsValid Then Return CType(sid.Slot.Obj, TableStyle).TextHeight(RowType.DataRow)
      Return 0.18
    End Function
    Public Sub SetTextHeight(row As Integer, column As Integer, height As Double)
      If height <= 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      Dim i As Integer = CellAt(row, column)
      _CellHeights(i) = height
    End Sub
    Public Function TextRotation(row As Integer, column As Integer) As RotationAngle
      Dim i As Integer = CellAt(row, column)
      Return _CellRotations(i)
    End Function
    Public Sub SetTextRotation(row As Integer, column As Integer, rotation As RotationAngle)
      Dim i As Integer = CellAt(row, column)
      _CellRotations(i) = rotation
    End Sub
    Public Function Alignment(row As Integer, column As Integer) As CellAlignment
      Dim i As Integer = CellAt(row, column)
      Return _CellAligns(i)
    End Function
    Public Sub SetAlignment(row As Integer, column As Integer, align As CellAlignment)
      Dim i As Integer = CellAt(row, column)
      _CellAligns(i) = align
    End Sub
    Public Function BackgroundColor(row As Integer, column As Integer) As Color
      Dim i As Integer = CellAt(row, column)
      Return _CellBackColors(i)
    End Function
    Public Sub SetBackgroundColor(row As Integer, column As Integer, color As Color)
      Dim i As Integer = CellAt(row, column)
      _CellBackColors(i) = color
    End Sub
    Public Function ContentColor(row As Integer, column As Integer) As Color
      Dim i As Integer = CellAt(row, column)
      Return _CellContentColors(i)
    End Function
    Public Sub SetContentColor(row As Integer, column As Integer, color As Color)
      Dim i As Integer = CellAt(row, column)
      _CellContentColors(i) = color
    End Sub
    ''' <summary>A cell's text style: its own, else the drawing's current one.</summary>
    Public Function TextStyle(row As Integer, column As Integer) As ObjectId
      Dim i As Integer = CellAt(row, column)
      Dim id As ObjectId = _CellStyles(i)
      If id.IsNull AndAlso Database IsNot Nothing Then Return Database.Textstyle
      Return id
    End Function
    Public Sub SetTextStyle(row As Integer, column As Integer, id As ObjectId)
      Dim i As Integer = CellAt(row, column)
      _CellStyles(i) = id
    End Sub
    ''' <summary>The block shown in a cell (Null when the cell holds text).</summary>
    Public Function BlockTableRecordId(row As Integer, column As Integer) As ObjectId
      Dim i As Integer = CellAt(row, column)
      Return _CellBlocks(i)
    End Function
    Public Sub SetBlockTableRecordId(row As Integer, column As Integer, blockId As ObjectId, autoFit As Boolean)
      If Not blockId.IsNull AndAlso TypeOf blockId.Slot?.Obj IsNot BlockTableRecord Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      Dim i As Integer = CellAt(row, column)
      _CellBlocks(i) = blockId
    End Sub
    ''' <summary>Shows the block of the name given (a block of the table's drawing) in a cell.</summary>
    Public Sub SetBlock(row As Integer, column As Integer, blockName As String, contentIndex As Integer)
      If Database Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NullObjectId)
      Dim bt As BlockTable = CType(Database.RawObject(Database.BlockTableId), BlockTable)
      If Not bt.Has(blockName) Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound)
      SetBlockTableRecordId(row, column, bt(blockName), True)
    End Sub

    ''' <summary>The cell under a point: columns run along the table's X from its position, rows down its Y.</summary>
    Public Function HitTest(wpt As Point3d, wviewVec As Vector3d) As TableHitTestInfo
      Dim p As Point3d = wpt.TransformBy(Matrix3d.Rotation(-Rotation, Vector3d.ZAxis, Position))
      Dim x As Double = p.X - Position.X, y As Double = Position.Y - p.Y
      Dim r As Integer = -1, c As Integer = -1, s As Double = 0
      For i As Integer = 0 To _RowHeights.Count - 1
        s += _RowHeights(i)
        If y >= 0 AndAlso y <= s Then r = i : Exit For
      Next
      s = 0
      For i As Integer = 0 To _ColumnWidths.Count - 1
        s += _ColumnWidths(i)
        If x >= 0 AndAlso x <= s Then c = i : Exit For
      Next
      Return New TableHitTestInfo(r, c)
    End Function

    ''' <summary>Whether the user has sub-selected cells of the table.</summary>
    Public ReadOnly Property HasSubSelection As Boolean
      Get
        Return _SubTop >= 0
      End Get
    End Property
    ''' <summary>The sub-selected cells (Nothing when none); set Nothing to clear.</summary>
    Public Property SubSelection As CellRange
      Get
        If _SubTop < 0 Then Return Nothing
        Return CellRange.Create(Me, _SubTop, _SubLeft, _SubBottom, _SubRight)
      End Get
      Set(value As CellRange)
        If value Is Nothing Then _SubTop = -1 : Return
        CellRange.Create(Me, value.TopRow, value.LeftColumn, value.BottomRow, value.RightColumn)
        _SubTop = value.TopRow : _SubLeft = value.LeftColumn : _SubBottom = value.BottomRow : _SubRight = value.RightColumn
      End Set
    End Property

    ''' <summary>Fits the cells' properties to the rows and columns and draws the table's block again (DrawTableBlock, in Annotation.vb).</summary>
    Public Sub RecomputeTableBlock(forceUpdate As Boolean)
      FitProps()
      DrawTableBlock()
    End Sub
    ''' <summary>Makes each row tall enough for its cells' text and the style's vertical margins.</summary>
    Public Sub GenerateLayout()
      Dim mg As Double = 0.06
      If TableStyle.IsValid Then mg = CType(TableStyle.Slot.Obj, TableStyle).VerticalCellMargin
      For r As Integer = 0 To _RowHeights.Count - 1
        For c As Integer = 0 To _ColumnWidths.Count - 1
          _RowHeights(r) = Math.Max(_RowHeights(r), TextHeight(r, c) + 2 * mg)
        Next
      Next
    End Sub
  End Class

  ''' <summary>A table style's text height for each kind of row and its cell margins.</summary>
  Partial Public Class TableStyle
    Friend _TitleHeight As Double = 0.25, _HeaderHeight As Double = 0.18, _DataHeight As Double = 0.18
    Public Function TextHeight(rowType As RowType) As Double
      Select Case rowType
        Case RowType.TitleRow : Return _TitleHeight
        Case RowType.HeaderRow : Return _HeaderHeight
        Case RowType.DataRow : Return _DataHeight
      End Select
      Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
    End Function
    ''' <summary>Sets the text height of the kinds of row given (flags may be combined).</summary>
    Public Sub SetTextHeight(height As Double, rowTypes As Integer)
      If height <= 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
      If (rowTypes And RowType.TitleRow) <> 0 Then _TitleHeight = height
      If (rowTypes And RowType.HeaderRow) <> 0 Then _HeaderHeight = height
      If (rowTypes And RowType.DataRow) <> 0 Then _DataHeight = height
    End Sub
  End Class

End Namespace
