' Stand-in for the maker's support library DotNetSupp (not to be had): GenStrings, the text
' helpers that ZalvaVio calls, written from their callers.
Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Xml

Public Module GenStrings

    ''' <summary>
    ''' True when the text holds something other than blanks. Nothing and "" are not valid.
    ''' </summary>
    <Extension()>
    Public Function IsValid(ByVal Str As String) As Boolean
        Return Not String.IsNullOrWhiteSpace(Str)
    End Function

    ''' <summary>
    ''' The opposite of IsValid: Nothing, "" or only blanks.
    ''' </summary>
    <Extension()>
    Public Function IsInvalid(ByVal Str As String) As Boolean
        Return String.IsNullOrWhiteSpace(Str)
    End Function

    ''' <summary>
    ''' Reads a number from text, "1,234.5" and "1.5E3" included; text that is no number gives 0.
    ''' </summary>
    <Extension()>
    Public Function ToDouble(ByVal Str As String) As Double
        Dim Res As Double = 0.0
        If String.IsNullOrWhiteSpace(Str) Then Return 0.0
        If Double.TryParse(Str.Trim, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, Res) Then Return Res
        If Double.TryParse(Str.Trim, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, Res) Then Return Res
        Return 0.0
    End Function

    ''' <summary>
    ''' Reads a whole number from text; a decimal is rounded, text that is no number gives 0.
    ''' </summary>
    <Extension()>
    Public Function ToInteger(ByVal Str As String) As Integer
        Return CInt(Math.Round(ToDouble(Str)))
    End Function

    ''' <summary>
    ''' Reads a single precision number from text; text that is no number gives 0.
    ''' </summary>
    <Extension()>
    Public Function ToSingle(ByVal Str As String) As Single
        Return CSng(ToDouble(Str))
    End Function

    ''' <summary>
    ''' Reads "True", "Yes", "On", "1" (any case) as True; anything else is False. (For the grid
    ''' files that GenDataGrid reads.)
    ''' </summary>
    Friend Function ToBoolean(ByVal Str As String) As Boolean
        If String.IsNullOrWhiteSpace(Str) Then Return False
        Select Case Str.Trim.ToUpperInvariant
            Case "TRUE", "YES", "Y", "ON", "1", "-1" : Return True
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' Adds the text to the list only when the list does not hold it yet (same case).
    ''' </summary>
    Public Sub CheckAdd(ByVal Lst As List(Of String), ByVal Str As String)
        If Not Lst.Contains(Str) Then Lst.Add(Str)
    End Sub

    ''' <summary>
    ''' True when the list holds the text; IgnoreCase compares without case.
    ''' </summary>
    Public Function Contains(ByVal Lst As IEnumerable(Of String), ByVal Str As String, ByVal IgnoreCase As Boolean) As Boolean
        Dim Cmp As StringComparison = If(IgnoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
        For Each Itm As String In Lst
            If String.Equals(Itm, Str, Cmp) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when the text equals one of the items (no case, blanks around each item ignored).
    ''' </summary>
    Public Function Member(ByVal Str As String, ByVal Items As IEnumerable(Of String)) As Boolean
        For Each Itm As String In Items
            If String.Equals(Itm.Trim, Str, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Compares a value with a pattern by the operator "=", "&lt;", "&lt;=", "&gt;", "&gt;=", "&lt;&gt;" or
    ''' "*" (Like with wildcards, no case). Two numbers compare as numbers, else as text without case.
    ''' </summary>
    Public Function CompareAt(ByVal Pattern As String, ByVal Value As String, ByVal Oper As String) As Boolean
        Pattern = If(Pattern, "") : Value = If(Value, "")
        If Oper = "*" Then Return Value.ToUpperInvariant Like Pattern.ToUpperInvariant
        Dim Cmp As Integer
        Dim PatNum, ValNum As Double
        If Double.TryParse(Pattern, NumberStyles.Float, CultureInfo.InvariantCulture, PatNum) AndAlso
           Double.TryParse(Value, NumberStyles.Float, CultureInfo.InvariantCulture, ValNum) Then
            Cmp = ValNum.CompareTo(PatNum)
        Else
            Cmp = String.Compare(Value, Pattern, StringComparison.OrdinalIgnoreCase)
        End If
        Select Case Oper
            Case "=" : Return Cmp = 0
            Case "<" : Return Cmp < 0
            Case "<=" : Return Cmp <= 0
            Case ">" : Return Cmp > 0
            Case ">=" : Return Cmp >= 0
            Case "<>" : Return Cmp <> 0
            Case Else : Return False
        End Select
    End Function

    ''' <summary>
    ''' Puts the text between two quote marks: InQuotes("a b", """") gives "a b" in double quotes.
    ''' </summary>
    Public Function InQuotes(ByVal Str As String, ByVal Quote As String) As String
        Return Quote & Str & Quote
    End Function

    ''' <summary>
    ''' The part before the first separator; the whole text when there is none.
    ''' </summary>
    <Extension()>
    Public Function SplitFirst(ByVal Str As String, ByVal Sep As String) As String
        If Str Is Nothing Then Return ""
        If String.IsNullOrEmpty(Sep) Then Sep = "."
        Dim Pos As Integer = Str.IndexOf(Sep, StringComparison.Ordinal)
        Return If(Pos < 0, Str, Str.Substring(0, Pos))
    End Function

    ''' <summary>
    ''' The part after the last separator; the whole text when there is none. An empty separator
    ''' means ".", so a type name "Teigha.DatabaseServices.Line" gives "Line".
    ''' </summary>
    <Extension()>
    Public Function SplitLast(ByVal Str As String, ByVal Sep As String) As String
        If Str Is Nothing Then Return ""
        If String.IsNullOrEmpty(Sep) Then Sep = "."
        Dim Pos As Integer = Str.LastIndexOf(Sep, StringComparison.Ordinal)
        Return If(Pos < 0, Str, Str.Substring(Pos + Sep.Length))
    End Function

    ''' <summary>
    ''' The items joined with the separator: Joined({"a","b"}, ",") gives "a,b".
    ''' </summary>
    Public Function Joined(ByVal Lst As IEnumerable(Of String), ByVal Sep As String) As String
        Return String.Join(Sep, Lst)
    End Function

    ''' <summary>
    ''' The text split at the separator into a list; empty parts are left out.
    ''' </summary>
    <Extension()>
    Public Function ToList(ByVal Str As String, ByVal Sep As String) As List(Of String)
        If String.IsNullOrEmpty(Str) Then Return New List(Of String)
        Return New List(Of String)(Str.Split(New String() {Sep}, StringSplitOptions.RemoveEmptyEntries))
    End Function

    ''' <summary>
    ''' The list as a dictionary for a pick list: each item is a key, its value the given text
    ''' (or the item itself when that text is empty). Repeated items are kept once.
    ''' </summary>
    Public Function ToDictionary(ByVal Lst As IEnumerable(Of String), ByVal Value As String) As Dictionary(Of String, String)
        Dim Res As New Dictionary(Of String, String)
        For Each Itm As String In Lst
            If Not Res.ContainsKey(Itm) Then Res.Add(Itm, If(String.IsNullOrEmpty(Value), Itm, Value))
        Next
        Return Res
    End Function

    ''' <summary>
    ''' The list with each item trimmed and blank items left out.
    ''' </summary>
    Public Function Trimmed(ByVal Lst As IEnumerable(Of String)) As List(Of String)
        Dim Res As New List(Of String)
        For Each Itm As String In Lst
            If Not String.IsNullOrWhiteSpace(Itm) Then Res.Add(Itm.Trim)
        Next
        Return Res
    End Function

    ''' <summary>
    ''' The text between the first start mark and the end mark after it; "" when either is missing.
    ''' Extract("a\fArial|b0;b", "\f", ";") gives "Arial|b0".
    ''' </summary>
    <Extension()>
    Public Function Extract(ByVal Str As String, ByVal BegMrk As String, ByVal EndMrk As String) As String
        If Str Is Nothing Then Return ""
        Dim Beg As Integer = Str.IndexOf(BegMrk, StringComparison.Ordinal)
        If Beg < 0 Then Return ""
        Beg += BegMrk.Length
        Dim Fin As Integer = Str.IndexOf(EndMrk, Beg, StringComparison.Ordinal)
        If Fin < 0 Then Return ""
        Return Str.Substring(Beg, Fin - Beg)
    End Function

    ''' <summary>
    ''' Every text found between a start mark and the end mark after it, in order:
    ''' "[Title] - [Revision]" with "[" and "]" gives Title, Revision.
    ''' </summary>
    Public Function ExtractList(ByVal Str As String, ByVal BegMrk As String, ByVal EndMrk As String) As List(Of String)
        Dim Res As New List(Of String)
        If Str Is Nothing Then Return Res
        Dim Pos As Integer = 0
        Do
            Dim Beg As Integer = Str.IndexOf(BegMrk, Pos, StringComparison.Ordinal)
            If Beg < 0 Then Exit Do
            Beg += BegMrk.Length
            Dim Fin As Integer = Str.IndexOf(EndMrk, Beg, StringComparison.Ordinal)
            If Fin < 0 Then Exit Do
            Res.Add(Str.Substring(Beg, Fin - Beg))
            Pos = Fin + EndMrk.Length
        Loop
        Return Res
    End Function

    ''' <summary>
    ''' Removes every piece that runs from a start mark to the end mark after it. With Marks the
    ''' marks go too, else only the text between them.
    ''' </summary>
    Public Function Remove(ByVal Str As String, ByVal BegMrk As String, ByVal EndMrk As String, ByVal Marks As Boolean) As String
        If Str Is Nothing Then Return ""
        Dim Pos As Integer = 0
        Do
            Dim Beg As Integer = Str.IndexOf(BegMrk, Pos, StringComparison.Ordinal)
            If Beg < 0 Then Exit Do
            Dim Fin As Integer = Str.IndexOf(EndMrk, Beg + BegMrk.Length, StringComparison.Ordinal)
            If Fin < 0 Then Exit Do
            If Marks Then
                Str = Str.Remove(Beg, Fin + EndMrk.Length - Beg)
                Pos = Beg
            Else
                Str = Str.Remove(Beg + BegMrk.Length, Fin - Beg - BegMrk.Length)
                Pos = Beg + BegMrk.Length + EndMrk.Length
            End If
        Loop
        Return Str
    End Function

    ''' <summary>
    ''' The first number in the text, sign and decimals included: "12'" gives "12", "ab-1.5c"
    ''' gives "-1.5"; "" when there is none.
    ''' </summary>
    Public Function Numbers(ByVal Str As String) As String
        If Str Is Nothing Then Return ""
        Dim Mat As RegularExpressions.Match = RegularExpressions.Regex.Match(Str, "-?\d+(\.\d+)?|-?\.\d+")
        Return If(Mat.Success, Mat.Value, "")
    End Function

    ''' <summary>
    ''' How many times the character text occurs: CharOccurs("a\b\c", "\") gives 2.
    ''' </summary>
    Public Function CharOccurs(ByVal Str As String, ByVal Chr As String) As Integer
        If String.IsNullOrEmpty(Str) OrElse String.IsNullOrEmpty(Chr) Then Return 0
        Return (Str.Length - Str.Replace(Chr, "").Length) \ Chr.Length
    End Function

    ''' <summary>
    ''' Replaces the find text, without case, at the place named: "Whole" (the whole text equals
    ''' it), "Left" (the text starts with it), "Right" (ends with it) or "Mid" (anywhere, every time).
    ''' </summary>
    Public Function StrRepPos(ByVal Str As String, ByVal FndStr As String, ByVal RepStr As String, ByVal Place As String) As String
        If String.IsNullOrEmpty(Str) OrElse String.IsNullOrEmpty(FndStr) Then Return Str
        RepStr = If(RepStr, "")
        Select Case If(Place, "").ToUpperInvariant
            Case "WHOLE"
                If String.Equals(Str, FndStr, StringComparison.OrdinalIgnoreCase) Then Return RepStr
            Case "LEFT"
                If Str.StartsWith(FndStr, StringComparison.OrdinalIgnoreCase) Then Return RepStr & Str.Substring(FndStr.Length)
            Case "RIGHT"
                If Str.EndsWith(FndStr, StringComparison.OrdinalIgnoreCase) Then Return Str.Substring(0, Str.Length - FndStr.Length) & RepStr
            Case "MID"
                Return RegularExpressions.Regex.Replace(Str, RegularExpressions.Regex.Escape(FndStr), RepStr.Replace("$", "$$"), RegularExpressions.RegexOptions.IgnoreCase)
        End Select
        Return Str
    End Function

    ''' <summary>
    ''' Turns every run of spaces into one space.
    ''' </summary>
    Public Function StripDouble(ByVal Str As String) As String
        If Str Is Nothing Then Return ""
        Do While Str.Contains("  ")
            Str = Str.Replace("  ", " ")
        Loop
        Return Str
    End Function

    ''' <summary>
    ''' The text up to its first null character (a C string read from bytes).
    ''' </summary>
    Public Function StripTerminator(ByVal Str As String) As String
        If Str Is Nothing Then Return ""
        Dim Pos As Integer = Str.IndexOf(ChrW(0))
        Return If(Pos < 0, Str, Str.Substring(0, Pos))
    End Function

    ''' <summary>
    ''' The case method number of a case name: Upper 1, Lower 2, Sentence 3, Title 4, other 0.
    ''' </summary>
    Public Function CaseString(ByVal Str As String) As Integer
        Select Case If(Str, "").Trim.ToUpperInvariant
            Case "UPPER" : Return 1
            Case "LOWER" : Return 2
            Case "SENTENCE" : Return 3
            Case "TITLE" : Return 4
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' The text in another case: 1 upper, 2 lower, 3 sentence (first letter of each sentence
    ''' capital, the rest lower), 4 title (first letter of each word capital); other methods leave it.
    ''' </summary>
    Public Function ToCase(ByVal Str As String, ByVal Method As Integer) As String
        If String.IsNullOrEmpty(Str) Then Return If(Str, "")
        Select Case Method
            Case 1 : Return Str.ToUpper
            Case 2 : Return Str.ToLower
            Case 3
                Dim Res As New StringBuilder(Str.ToLower)
                Dim NewSen As Boolean = True
                For I As Integer = 0 To Res.Length - 1
                    If NewSen AndAlso Char.IsLetter(Res(I)) Then
                        Res(I) = Char.ToUpper(Res(I)) : NewSen = False
                    ElseIf Res(I) = "."c OrElse Res(I) = "!"c OrElse Res(I) = "?"c Then
                        NewSen = True
                    End If
                Next
                Return Res.ToString
            Case 4 : Return CultureInfo.CurrentCulture.TextInfo.ToTitleCase(Str.ToLower)
            Case Else : Return Str
        End Select
    End Function

    ''' <summary>
    ''' The value of the named XML attribute, or the default when the node does not have it.
    ''' </summary>
    Public Function TryFetch(ByVal Atts As XmlAttributeCollection, ByVal Name As String, ByVal Def As String) As String
        If Atts Is Nothing Then Return Def
        Dim Att As XmlAttribute = Atts(Name)
        Return If(Att Is Nothing, Def, Att.Value)
    End Function

    ''' <summary>The text right-aligned in Count characters, padded on the left with Pad (longer text keeps its last Count characters).</summary>
    Public Function RightChars(ByVal Str As String, ByVal Count As Integer, ByVal Pad As String) As String
        If Str Is Nothing Then Str = ""
        If Str.Length >= Count Then Return Str.Substring(Str.Length - Count)
        Return Str.PadLeft(Count, If(String.IsNullOrEmpty(Pad), " "c, Pad(0)))
    End Function

    ''' <summary>
    ''' Two texts that belong together, such as a name and its description.
    ''' </summary>
    Public Structure StringPair
        Public Item1 As String
        Public Item2 As String
        Public Sub New(ByVal Str1 As String, ByVal Str2 As String)
            Item1 = Str1 : Item2 = Str2
        End Sub
    End Structure

    ''' <summary>
    ''' The whole number as a Double (beside ToDouble of a text, so that a bare ToDouble stays one name).
    ''' </summary>
    <Extension()>
    Public Function ToDouble(ByVal Val As Integer) As Double
        Return CDbl(Val)
    End Function

End Module
