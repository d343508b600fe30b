' Stand-in for the CAD host (Teigha.*): the members that the plug-in's leftover jobs call: a field
' made into plain text (texts, attributes, multiline texts, dimensions) and the fields, types and
' contents of table cells.
Imports Teigha.Runtime

Namespace Teigha.DatabaseServices

  Partial Public Class Entity
    ''' <summary>Drops the entity's field, its text keeping the field's value as plain text.</summary>
    Public Sub ConvertFieldToText()
      If Not HasFields Then Return
      Dim Id As ObjectId = FieldId()
      Dim Fld As Field = CType(Database.RawObject(Id), Field)
      Fld.Evaluate()
      If Fld.Value IsNot Nothing Then FieldText = Fld.GetStringValue
      Dim FdsId As ObjectId
      If Database.TryGetObjectId(Fld._OwnerHandle, FdsId) Then CType(Database.RawObject(FdsId), DBDictionary).Remove("TEXT")
      Fld._Erased = True
    End Sub
  End Class

  Partial Public Class Dimension
    ''' <summary>Drops the dimension's text field; the text shown stays as plain text.</summary>
    Public Sub RemoveTextField()
      ConvertFieldToText()
    End Sub
  End Class

  Public Enum TableCellType
    UnknownCell = 0
    TextCell = 1
    BlockCell = 2
    MultipleContentCell = 3
  End Enum

  Public Enum ParseOption
    ParseOptionNone = 0
    SetDefaultFormat = 1
    PreserveMtextFormat = 2
  End Enum

  Partial Public Class Table
    ''' <summary>The field made for each cell whose text holds field codes (by cell index; made again when missing).</summary>
    <NotState> Friend _CellFields As New Dictionary(Of Integer, ObjectId)
    ''' <summary>Each cell's data format, by cell index ("" when none is given).</summary>
    Friend _CellFormats As New List(Of String)
  End Class

  Partial Public Class Cell
    ''' <summary>The stand-in's cells hold text only.</summary>
    Public ReadOnly Property CellType As TableCellType
      Get
        Return TableCellType.TextCell
      End Get
    End Property
    ''' <summary>The cell's field: its text when that holds field codes (the host makes those into the cell's field); Null if none.</summary>
    Public ReadOnly Property FieldId As ObjectId
      Get
        If Not TextString.Contains("%<\") OrElse _table.Slot Is Nothing Then Return ObjectId.Null
        Dim Id As ObjectId
        If _table._CellFields.TryGetValue(_index, Id) AndAlso Not Id.IsErased AndAlso CType(_table.Database.RawObject(Id), Field).GetFieldCode = TextString Then Return Id
        Dim Fld As New Field(TextString)
        Id = _table.Database.AddObject(Fld, _table.Slot.Handle)
        Fld.Evaluate()
        _table._CellFields(_index) = Id
        Return Id
      End Get
    End Property
    Public ReadOnly Property Contents As CellContentsCollection
      Get
        Return New CellContentsCollection(_table, _index)
      End Get
    End Property
  End Class

  ''' <summary>A cell's contents: the stand-in's cells hold one.</summary>
  Public Class CellContentsCollection
    Private ReadOnly _table As Table, _index As Integer
    Friend Sub New(table As Table, index As Integer)
      _table = table : _index = index
    End Sub
    Default Public ReadOnly Property Item(index As Integer) As CellContent
      Get
        If index <> 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidIndex)
        Return New CellContent(_table, _index)
      End Get
    End Property
  End Class

  ''' <summary>The content of a cell: its value (kept as the cell's text) and data format.</summary>
  Public Class CellContent
    Private ReadOnly _table As Table, _index As Integer
    Friend Sub New(table As Table, index As Integer)
      _table = table : _index = index
    End Sub
    Public Property DataFormat As String
      Get
        Return If(_index < _table._CellFormats.Count, _table._CellFormats(_index), "")
      End Get
      Set(value As String)
        While _table._CellFormats.Count <= _index
          _table._CellFormats.Add("")
        End While
        _table._CellFormats(_index) = If(value, "")
      End Set
    End Property
    ''' <summary>Sets the value; SetDefaultFormat drops the data format.</summary>
    Public Sub SetValue(value As Object, nOption As ParseOption)
      _table._CellTexts(_index) = If(value Is Nothing, "", Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
      If nOption = ParseOption.SetDefaultFormat Then DataFormat = ""
    End Sub
  End Class

End Namespace

Namespace Bricscad.ApplicationServices

  Partial Public Class Document
    ' Added when a drawing opens: the size of point markers (0: 5 % of the screen).
    Private ReadOnly _PdsizeVar As Boolean = Application.AddPdsizeVar()
  End Class

  Partial Public NotInheritable Class Application
    Friend Shared Function AddPdsizeVar() As Boolean
      If Not _vars.ContainsKey("PDSIZE") Then _vars("PDSIZE") = 0.0
      Return True
    End Function
  End Class

End Namespace
