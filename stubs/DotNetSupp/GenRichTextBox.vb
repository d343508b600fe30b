' Stand-in for the maker's support library DotNetSupp (not to be had): GenRichTextBox, the
' MText, RTF and HTML text conversions that ZalvaVio calls.
Imports System.Globalization
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Public Module GenRichTextBox

    ''' <summary>
    ''' Removes the MText format codes chosen by the bit mask: 1 tab (^I), 2 height (\H), 4 color
    ''' (\C, \c), 8 font (\F, \f), 16 underline (\L, \l), 32 overline (\O, \o), 64 oblique (\Q),
    ''' 128 tracking (\T), 256 width (\W), 512 paragraph (\p), 1024 non-breaking space (\~),
    ''' 2048 line feed (\P), 4096 alignment (\A), 8192 stacking (\S, the fraction stays as "1/2").
    ''' Tabs, non-breaking spaces and line feeds become a space. Escaped \\, \{ and \} stay; the braces of a
    ''' group go when no code in it stays.
    ''' </summary>
    Public Function StripMtext(ByVal Text As String, ByVal Flags As Integer) As String
        If String.IsNullOrEmpty(Text) Then Return If(Text, "")
        Dim Res As New StringBuilder
        ' The open braces: where each stands in the result, and 1 once a code kept inside it needs it.
        Dim Grp As New Stack(Of Integer())
        Dim I As Integer = 0
        Do While I < Text.Length
            Dim Chr As Char = Text(I)
            If Chr = "^"c AndAlso I + 1 < Text.Length AndAlso Text(I + 1) = "I"c AndAlso (Flags And 1) <> 0 Then
                Res.Append(" "c) : I += 2 : Continue Do
            End If
            If Chr = "{"c Then
                Grp.Push({Res.Length, 0}) : Res.Append(Chr) : I += 1 : Continue Do
            End If
            If Chr = "}"c AndAlso Grp.Count > 0 Then
                ' A group whose codes were all stripped loses its braces too.
                Dim Opn() As Integer = Grp.Pop()
                If Opn(1) = 0 Then Res.Remove(Opn(0), 1) Else Res.Append(Chr)
                I += 1 : Continue Do
            End If
            If Chr <> "\"c OrElse I + 1 >= Text.Length Then
                Res.Append(Chr) : I += 1 : Continue Do
            End If
            Dim Cod As Char = Text(I + 1)
            Dim Bit As Integer = CodeBit(Cod)
            If Bit = 0 OrElse (Flags And Bit) = 0 Then
                ' Not a code to strip: it stays, with its argument, as it is (and so do the braces around it).
                If "\{}".IndexOf(Cod) < 0 AndAlso Grp.Count > 0 Then Grp.Peek()(1) = 1
                Res.Append(Chr).Append(Cod) : I += 2 : Continue Do
            End If
            Select Case Cod
                Case "L"c, "l"c, "O"c, "o"c
                    I += 2
                Case "~"c, "P"c
                    Res.Append(" "c) : I += 2
                Case "S"c
                    Dim Fin As Integer = Text.IndexOf(";"c, I + 2)
                    If Fin < 0 Then Fin = Text.Length
                    Dim Stk As String = Text.Substring(I + 2, Fin - I - 2)
                    Res.Append(Stk.Replace("^", "/").Replace("#", "/"))
                    I = Fin + 1
                Case Else
                    Dim Fin As Integer = Text.IndexOf(";"c, I + 2)
                    I = If(Fin < 0, Text.Length, Fin + 1)
            End Select
        Loop
        Return Res.ToString
    End Function

    ' The StripMtext mask bit of an MText code letter, 0 for a letter that is no format code.
    Private Function CodeBit(ByVal Cod As Char) As Integer
        Select Case Cod
            Case "H"c : Return 2
            Case "C"c, "c"c : Return 4
            Case "F"c, "f"c : Return 8
            Case "L"c, "l"c : Return 16
            Case "O"c, "o"c : Return 32
            Case "Q"c : Return 64
            Case "T"c : Return 128
            Case "W"c : Return 256
            Case "p"c : Return 512
            Case "~"c : Return 1024
            Case "P"c : Return 2048
            Case "A"c : Return 4096
            Case "S"c : Return 8192
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' An HTML text as RTF in the given base font and size (points). Bold, italic, underline,
    ''' headings, paragraphs, line breaks and list items carry over; other tags are dropped and
    ''' entities decoded.
    ''' </summary>
    Public Function Htm2Rtf(ByVal Html As String, ByVal FontName As String, ByVal FontSize As Single) As String
        Dim BasSiz As Integer = CInt(Math.Round(FontSize * 2))
        Dim Res As New StringBuilder
        Res.Append("{\rtf1\ansi\deff0{\fonttbl{\f0 ").Append(FontName).Append(";}}").Append("\f0\fs").Append(BasSiz).Append(" ")
        Dim Src As String = Regex.Replace(If(Html, ""), "<(head|style|script)[^>]*>.*?</\1\s*>", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Src = Regex.Replace(Src, "<!--.*?-->", "", RegexOptions.Singleline)
        Src = Regex.Replace(Src, "\s+", " ")
        For Each Tok As Match In Regex.Matches(Src, "<(/?)\s*([a-zA-Z0-9]+)[^>]*>|[^<]+|<")
            If Tok.Groups(2).Success Then
                Dim Cls As Boolean = Tok.Groups(1).Value = "/"
                Dim Tag As String = Tok.Groups(2).Value.ToLowerInvariant
                Select Case Tag
                    Case "b", "strong" : Res.Append(If(Cls, "\b0 ", "\b "))
                    Case "i", "em" : Res.Append(If(Cls, "\i0 ", "\i "))
                    Case "u" : Res.Append(If(Cls, "\ulnone ", "\ul "))
                    Case "br" : Res.Append("\line ")
                    Case "p", "div", "tr", "table", "ul", "ol" : If Cls Then Res.Append("\par ")
                    Case "td", "th" : If Cls Then Res.Append("\tab ")
                    Case "li" : If Not Cls Then Res.Append("\par \bullet\tab ")
                    Case "h1", "h2", "h3", "h4", "h5", "h6"
                        Dim Lvl As Integer = CInt(Tag.Substring(1))
                        If Cls Then
                            Res.Append("\b0\fs").Append(BasSiz).Append("\par ")
                        Else
                            Res.Append("\par \b\fs").Append(BasSiz + 2 * (7 - Lvl)).Append(" ")
                        End If
                End Select
            Else
                For Each Chr As Char In WebUtility.HtmlDecode(Tok.Value)
                    Select Case Chr
                        Case "\"c, "{"c, "}"c : Res.Append("\"c).Append(Chr)
                        Case ChrW(160) : Res.Append("\~")
                        Case Else
                            If AscW(Chr) < 128 Then
                                Res.Append(Chr)
                            Else
                                Res.Append("\u").Append(CShort(AscW(Chr) - If(AscW(Chr) > 32767, 65536, 0))).Append("?")
                            End If
                    End Select
                Next
            End If
        Next
        Res.Append("}")
        Return Res.ToString
    End Function

    ''' <summary>
    ''' An RTF text as an HTML page: the text with its bold, italic and underline, paragraphs and
    ''' line breaks as &lt;br&gt;, tabs as spaces. Font, color and other tables are skipped.
    ''' </summary>
    Public Function Rtf2Htm(ByVal Rtf As String) As String
        Dim Res As New StringBuilder("<html><body>")
        Dim Stk As New Stack(Of Integer())
        ' State: bold, italic, underline, skip (1 while inside a destination that holds no text).
        Dim Cur() As Integer = {0, 0, 0, 0}
        Dim Out() As Integer = {0, 0, 0}
        Dim Src As String = If(Rtf, "")
        Dim SkpUni As Integer = 0
        Dim I As Integer = 0
        Dim Emit = Sub(Txt As String)
                       If Cur(3) = 1 OrElse Txt = "" Then Exit Sub
                       If SkpUni > 0 Then SkpUni -= 1 : Exit Sub
                       If Out(0) <> Cur(0) OrElse Out(1) <> Cur(1) OrElse Out(2) <> Cur(2) Then
                           If Out(2) = 1 Then Res.Append("</u>")
                           If Out(1) = 1 Then Res.Append("</i>")
                           If Out(0) = 1 Then Res.Append("</b>")
                           If Cur(0) = 1 Then Res.Append("<b>")
                           If Cur(1) = 1 Then Res.Append("<i>")
                           If Cur(2) = 1 Then Res.Append("<u>")
                           Out = {Cur(0), Cur(1), Cur(2)}
                       End If
                       Res.Append(Txt)
                   End Sub
        Do While I < Src.Length
            Dim Chr As Char = Src(I)
            Select Case Chr
                Case "{"c
                    Stk.Push(CType(Cur.Clone, Integer())) : I += 1
                Case "}"c
                    If Stk.Count > 0 Then Cur = Stk.Pop()
                    I += 1
                Case ControlChars.Cr, ControlChars.Lf
                    I += 1
                Case "\"c
                    I += 1
                    If I >= Src.Length Then Exit Do
                    Dim Nxt As Char = Src(I)
                    If Nxt = "\"c OrElse Nxt = "{"c OrElse Nxt = "}"c Then
                        Emit(WebUtility.HtmlEncode(Nxt.ToString)) : I += 1
                    ElseIf Nxt = "~"c Then
                        Emit("&nbsp;") : I += 1
                    ElseIf Nxt = "*"c Then
                        Cur(3) = 1 : I += 1
                    ElseIf Nxt = "'"c Then
                        Dim Hex As String = Src.Substring(I + 1, Math.Min(2, Src.Length - I - 1))
                        Dim Cod As Integer
                        If Integer.TryParse(Hex, NumberStyles.HexNumber, CultureInfo.InvariantCulture, Cod) Then
                            Emit(WebUtility.HtmlEncode(Encoding.GetEncoding(1252).GetString(New Byte() {CByte(Cod)})))
                        End If
                        I += 3
                    ElseIf Char.IsLetter(Nxt) Then
                        Dim Wrd As Match = Regex.Match(Src.Substring(I), "^([a-zA-Z]+)(-?\d+)? ?")
                        I += Wrd.Length
                        Dim Nam As String = Wrd.Groups(1).Value
                        Dim HasNum As Boolean = Wrd.Groups(2).Success
                        Dim Num As Integer = If(HasNum, CInt(Wrd.Groups(2).Value), 1)
                        Select Case Nam
                            Case "b" : Cur(0) = If(Num = 0, 0, 1)
                            Case "i" : Cur(1) = If(Num = 0, 0, 1)
                            Case "ul" : Cur(2) = If(Num = 0, 0, 1)
                            Case "ulnone" : Cur(2) = 0
                            Case "plain" : Cur(0) = 0 : Cur(1) = 0 : Cur(2) = 0
                            Case "par", "line" : Emit("<br>" & vbCrLf)
                            Case "tab" : Emit("&emsp;")
                            Case "u"
                                Emit(WebUtility.HtmlEncode(ChrW(If(Num < 0, Num + 65536, Num)).ToString))
                                SkpUni = 1
                            Case "fonttbl", "colortbl", "stylesheet", "info", "pict", "header", "footer", "listtable", "listoverridetable"
                                Cur(3) = 1
                        End Select
                    Else
                        I += 1
                    End If
                Case Else
                    Emit(WebUtility.HtmlEncode(Chr.ToString)) : I += 1
            End Select
        Loop
        If Out(2) = 1 Then Res.Append("</u>")
        If Out(1) = 1 Then Res.Append("</i>")
        If Out(0) = 1 Then Res.Append("</b>")
        Res.Append("</body></html>")
        Return Res.ToString
    End Function

End Module
