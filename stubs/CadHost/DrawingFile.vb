' Stand-in's own drawing file (not DWG): plain text, one block per object, each field on a line.
'   CADHOST-DRAWING 1
'   INSBASE <x,y,z>            (the insertion base; a file without it has the origin)
'   HEADER <name> <handle hex>
'   LAYERSTATE <mask> <name><tab><description>, then per layer: STATELAYER, its fields as an object's, END
'   OBJECT <handle hex> <type full name>
'   <field> <value>            (a list field repeats "<field>[] <value>" per item)
'   END
' Values: numbers invariant, points "x,y,z", ids by handle, strings with \\ \n \r \t escaped; a dynamic
' property "<name><tab><value's type full name> <value>"; an attribute's multiline text its MTextMembers' values, by tabs.
Imports System.IO
Imports System.Reflection
Imports System.Globalization
Imports Teigha.Colors
Imports Teigha.Geometry

Namespace Teigha.DatabaseServices

  Partial Friend Module DrawingFile
    Private Const Magic As String = "CADHOST-DRAWING 1"
    ''' <summary>The members of an attribute's multiline text that the plug-in reads and sets.</summary>
    Private ReadOnly MTextMembers() As String = {"Location", "TextHeight", "Rotation", "Contents", "Width", "BackgroundFill", "BackgroundFillColor", "BackgroundScaleFactor", "UseBackgroundColor"}

    Sub Write(db As Database, fileName As String)
      Using w As New StreamWriter(fileName, False, New Text.UTF8Encoding(False))
        w.WriteLine(Magic)
        w.WriteLine("FINGERPRINT " & db.FingerprintGuid)
        w.WriteLine("INSUNITS " & db.Insunits)
        w.WriteLine("INSBASE " & db.Insbase.Serialize)
        For Each f As FieldInfo In GetType(DatabaseSummaryInfo).GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(x) x.FieldType Is GetType(String))
          w.WriteLine("SUMMARY " & f.Name & " " & Esc(CStr(f.GetValue(db.SummaryInfo))))
        Next
        For Each e As DictionaryEntry In db.SummaryInfo._Custom
          w.WriteLine("SUMMARYCUSTOM " & Esc(CStr(e.Key)) & vbTab & Esc(CStr(e.Value)))
        Next
        For Each kv In db.Header
          w.WriteLine("HEADER " & kv.Key & " " & kv.Value.Handle.Value.ToString("X"))
        Next
        For Each st In db.LayerStateManager._states
          w.WriteLine("LAYERSTATE " & CInt(st.Value.Key) & " " & Esc(st.Key) & vbTab & Esc(db.LayerStateManager.GetLayerStateDescription(st.Key)))
          For Each l As LayerTableRecord In st.Value.Value.Values
            w.WriteLine("STATELAYER")
            WriteFields(w, l)
            w.WriteLine("END")
          Next
        Next
        For Each kv In db.Slots.OrderBy(Function(x) x.Key)
          Dim o As DBObject = kv.Value.Obj
          If o Is Nothing Then Continue For
          w.WriteLine("OBJECT " & kv.Key.ToString("X") & " " & o.GetType.FullName)
          WriteFields(w, o)
          w.WriteLine("END")
        Next
      End Using
    End Sub
    Private Sub WriteFields(w As StreamWriter, o As DBObject)
      For Each f As FieldInfo In DBObject.StateFields(o.GetType)
        Dim v As Object = f.GetValue(o)
        If v Is Nothing Then Continue For
        If TypeOf v Is IList AndAlso v.GetType.IsGenericType Then
          For Each item As Object In CType(v, IList)
            w.WriteLine(f.Name & "[] " & Encode(item))
          Next
        Else
          w.WriteLine(f.Name & " " & Encode(v))
        End If
      Next
    End Sub

    Sub Read(db As Database, fileName As String)
      Dim lines() As String = File.ReadAllLines(fileName, Text.Encoding.UTF8)
      ' A real DXF file, which the host's DxfIn reads, is rejected here with eInvalidInput,
      ' because this reader takes only files whose first line is the magic line.
      If lines.Length = 0 OrElse lines(0) <> Magic Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput, "Not a drawing of the stand-in: " & fileName)
      db.Slots.Clear() : db.Header.Clear() : db.NextHandle = 1 : db.SummaryInfo = New DatabaseSummaryInfo
      Dim cur As DBObject = Nothing
      Dim fields As Dictionary(Of String, FieldInfo) = Nothing
      Dim cleared As New HashSet(Of String)
      Dim stateLays As Dictionary(Of String, LayerTableRecord) = Nothing
      For n As Integer = 1 To lines.Length - 1
        Dim line As String = lines(n)
        If line = "" Then Continue For
        Dim sp As Integer = line.IndexOf(" "c)
        Dim key As String = If(sp < 0, line, line.Substring(0, sp))
        Dim rest As String = If(sp < 0, "", line.Substring(sp + 1))
        If cur Is Nothing Then
          Select Case key
            Case "FINGERPRINT"
              GetType(Database).GetField("_FingerprintGuid", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(db, rest)
            Case "INSUNITS"
              db.Insunits = CInt(rest)
            Case "INSBASE"
              db.Insbase = Point3d.Parse(rest)
            Case "SUMMARY"
              Dim p() As String = rest.Split(New Char() {" "c}, 2)
              GetType(DatabaseSummaryInfo).GetField(p(0), BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(db.SummaryInfo, Unesc(p(1)))
            Case "SUMMARYCUSTOM"
              Dim p() As String = rest.Split(New Char() {CChar(vbTab)}, 2)
              db.SummaryInfo._Custom(Unesc(p(0))) = Unesc(p(1))
            Case "HEADER"
              Dim p() As String = rest.Split(" "c)
              db.Header(p(0)) = db.IdOf(Long.Parse(p(1), NumberStyles.HexNumber))
            Case "LAYERSTATE"
              Dim p() As String = rest.Split(New Char() {" "c}, 2), nd() As String = p(1).Split(CChar(vbTab))
              stateLays = New Dictionary(Of String, LayerTableRecord)(StringComparer.OrdinalIgnoreCase)
              db.LayerStateManager._states(Unesc(nd(0))) = New KeyValuePair(Of LayerStateMasks, Dictionary(Of String, LayerTableRecord))(CType(CInt(p(0)), LayerStateMasks), stateLays)
              db.LayerStateManager._descriptions(Unesc(nd(0))) = Unesc(nd(1))
            Case "STATELAYER"
              cur = New LayerTableRecord
              fields = DBObject.StateFields(cur.GetType).ToDictionary(Function(f) f.Name)
              cleared.Clear()
            Case "OBJECT"
              Dim p() As String = rest.Split(" "c)
              Dim t As Type = GetType(DBObject).Assembly.GetType(p(1), True)
              cur = CType(Activator.CreateInstance(t, True), DBObject)
              Dim s As DbSlot = db.SlotFor(Long.Parse(p(0), NumberStyles.HexNumber))
              s.Obj = cur : cur.Slot = s
              fields = DBObject.StateFields(t).ToDictionary(Function(f) f.Name)
              cleared.Clear()
            Case Else
              Throw New FormatException("Line " & (n + 1) & ": " & line)
          End Select
        ElseIf key = "END" Then
          If cur.Slot Is Nothing Then stateLays(CType(cur, LayerTableRecord).Name) = cur
          cur = Nothing
        Else
          Dim isItem As Boolean = key.EndsWith("[]")
          Dim f As FieldInfo = fields(If(isItem, key.Substring(0, key.Length - 2), key))
          If isItem Then
            Dim lst As IList = CType(f.GetValue(cur), IList)
            If cleared.Add(f.Name) Then lst.Clear()
            lst.Add(Decode(f.FieldType.GetGenericArguments(0), rest, db))
          Else
            f.SetValue(cur, Decode(f.FieldType, rest, db))
          End If
        End If
      Next
    End Sub

    Private Function Esc(s As String) As String
      Return If(s, "").Replace("\", "\\").Replace(vbLf, "\n").Replace(vbCr, "\r").Replace(vbTab, "\t")
    End Function
    Private Function Unesc(s As String) As String
      Dim b As New Text.StringBuilder
      Dim i As Integer = 0
      While i < s.Length
        If s(i) = "\"c AndAlso i + 1 < s.Length Then
          i += 1
          Select Case s(i)
            Case "n"c : b.Append(vbLf)
            Case "r"c : b.Append(vbCr)
            Case "t"c : b.Append(vbTab)
            Case Else : b.Append(s(i))
          End Select
        Else
          b.Append(s(i))
        End If
        i += 1
      End While
      Return b.ToString
    End Function

    Private Function Encode(v As Object) As String
      Select Case True
        Case TypeOf v Is String : Return Esc(CStr(v))
        Case TypeOf v Is Double : Return CDbl(v).ToString("R", CultureInfo.InvariantCulture)
        Case TypeOf v Is [Enum] : Return v.ToString
        Case TypeOf v Is IConvertible : Return Convert.ToString(v, CultureInfo.InvariantCulture)
        Case TypeOf v Is Point3d : Return CType(v, Point3d).Serialize
        Case TypeOf v Is Vector3d : Return CType(v, Vector3d).Serialize
        Case TypeOf v Is Scale3d : Return CType(v, Scale3d).Serialize
        Case TypeOf v Is Point2d : Dim p As Point2d = v : Return Fmt.D(p.X) & "," & Fmt.D(p.Y)
        Case TypeOf v Is Vector2d : Dim p As Vector2d = v : Return Fmt.D(p.X) & "," & Fmt.D(p.Y)
        Case TypeOf v Is ObjectId : Return CType(v, ObjectId).Handle.Value.ToString("X")
        Case TypeOf v Is Color : Return CType(v, Color).Serialize
        Case TypeOf v Is TypedValue
          Dim tv As TypedValue = v
          If tv.Value Is Nothing Then Return tv.TypeCode & " -"
          Return tv.TypeCode & " " & tv.Value.GetType.FullName & " " & Encode(tv.Value)
        Case TypeOf v Is DynamicBlockReferenceProperty
          Dim dp As DynamicBlockReferenceProperty = v
          Return Esc(dp.PropertyName) & vbTab & dp.Value.GetType.FullName & " " & Encode(dp.Value)
        Case TypeOf v Is MText
          Return String.Join(vbTab, MTextMembers.Select(Function(m) Encode(GetType(MText).GetProperty(m).GetValue(v))))
        Case Else
          Throw New NotSupportedException("The stand-in's drawing file does not hold a " & v.GetType.FullName)
      End Select
    End Function

    Private Function Decode(t As Type, s As String, db As Database) As Object
      If t Is GetType(String) Then Return Unesc(s)
      If t.IsEnum Then Return [Enum].Parse(t, s)
      If t Is GetType(Point3d) Then Return Point3d.Parse(s)
      If t Is GetType(Vector3d) Then Return Vector3d.Parse(s)
      If t Is GetType(Scale3d) Then Return Scale3d.Parse(s)
      If t Is GetType(Point2d) Then Dim p As Point3d = Point3d.Parse(s) : Return New Point2d(p.X, p.Y)
      If t Is GetType(Vector2d) Then Dim p As Point3d = Point3d.Parse(s) : Return New Vector2d(p.X, p.Y)
      If t Is GetType(ObjectId) Then
        Dim h As Long = Long.Parse(s, NumberStyles.HexNumber)
        Return If(h = 0, ObjectId.Null, db.IdOf(h))
      End If
      If t Is GetType(Color) Then Return Color.Parse(s)
      If t Is GetType(TypedValue) Then
        Dim p() As String = s.Split(New Char() {" "c}, 3)
        If p(1) = "-" Then Return New TypedValue(CShort(p(0)))
        Return New TypedValue(CShort(p(0)), Decode(Type.GetType(p(1), True), p(2), db))
      End If
      If t Is GetType(DynamicBlockReferenceProperty) Then
        Dim p() As String = s.Split(New Char() {CChar(vbTab)}, 2)
        Dim v() As String = p(1).Split(New Char() {" "c}, 2)
        Return New DynamicBlockReferenceProperty With {.PropertyName = Unesc(p(0)), .Value = Decode(Type.GetType(v(0), True), v(1), db)}
      End If
      If t Is GetType(MText) Then
        Dim m As New MText, p() As String = s.Split(CChar(vbTab))
        For i As Integer = 0 To MTextMembers.Length - 1
          Dim pi As PropertyInfo = GetType(MText).GetProperty(MTextMembers(i))
          pi.SetValue(m, Decode(pi.PropertyType, p(i), db))
        Next
        Return m
      End If
      Return Convert.ChangeType(s, t, CultureInfo.InvariantCulture)
    End Function
  End Module

End Namespace
