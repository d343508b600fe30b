' Stand-in for the CAD host's typed values (Teigha.DatabaseServices): DxfCode, TypedValue and
' ResultBuffer, used by xdata, xrecords, selection filters and lisp arguments.

Namespace Teigha.DatabaseServices

  Public Enum DxfCode As Short
    Invalid = -9999
    [Operator] = -4
    Start = 0
    Text = 1
    BlockName = 2
    AttributeTag = 2
    ShapeName = 2
    SymbolTableName = 2
    AttributePrompt = 3
    Handle = 5
    LinetypeName = 6
    TextStyleName = 7
    LayerName = 8
    XCoordinate = 10
    Real = 40
    TxtSize = 40
    LinetypeScale = 48
    Angle = 50
    Visibility = 60
    Color = 62
    HasSubentities = 66
    Int16 = 70
    Int32 = 90
    ExtendedDataAsciiString = 1000
    ExtendedDataRegAppName = 1001
    ExtendedDataControlString = 1002
    ExtendedDataLayerName = 1003
    ExtendedDataBinaryChunk = 1004
    ExtendedDataHandle = 1005
    ExtendedDataXCoordinate = 1010
    ExtendedDataWorldXCoordinate = 1011
    ExtendedDataReal = 1040
    ExtendedDataDist = 1041
    ExtendedDataScale = 1042
    ExtendedDataInteger16 = 1070
    ExtendedDataInteger32 = 1071
  End Enum

  Partial Public Structure TypedValue
    Public ReadOnly Property TypeCode As Short
    Public ReadOnly Property Value As Object
    Public Sub New(typeCode As Integer)
      Me.TypeCode = CShort(typeCode)
    End Sub
    Public Sub New(typeCode As Integer, value As Object)
      Me.TypeCode = CShort(typeCode) : Me.Value = value
    End Sub
    Public Overrides Function ToString() As String
      Return "(" & TypeCode & "," & If(Value Is Nothing, "", Value.ToString) & ")"
    End Function
  End Structure

  Partial Public Class ResultBuffer
    Implements IEnumerable(Of TypedValue), IDisposable
    Private ReadOnly _items As New List(Of TypedValue)
    Public Sub New()
    End Sub
    Public Sub New(ParamArray values() As TypedValue)
      _items.AddRange(values)
    End Sub
    Public Sub Add(value As TypedValue)
      _items.Add(value)
    End Sub
    Public Function AsArray() As TypedValue()
      Return _items.ToArray
    End Function
    Public Function GetEnumerator() As IEnumerator(Of TypedValue) Implements IEnumerable(Of TypedValue).GetEnumerator
      Return _items.GetEnumerator
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
      Return GetEnumerator()
    End Function
    ''' <summary>
    ''' Dispose does nothing in this stub, since the values live in a managed list; the host's
    ''' ResultBuffer frees its native buffer here.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
  End Class

End Namespace
