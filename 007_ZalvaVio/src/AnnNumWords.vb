' Replaces numeric TEXT and MTEXT contents in the active drawing with the number spelled out in
' English words. The user first picks objects, which fills a list of entity handles, and then
' confirms. On confirmation each handle is read, its string is converted by NumberAsText and
' recased by ToCase, and only the string is written back. NumberAsText builds its phrase from
' three-digit groups rendered by HundredsTensUnits, using a word table that is filled on first
' use. TextGetX and TextUpdateX read and write a DBText by handle, each inside its own transaction
' on the active document.
Imports Bricscad.ApplicationServices
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports GenTypeDef
Imports GenOther
Imports AcdApp
Imports AppSupport
Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenForms
Imports SupExtEditor

Public Class AnnNumWords
    ''' <summary>
    ''' Handles from the most recent selection; it is replaced as a whole on each pick and stays
    ''' empty until a pick finds something.
    ''' </summary>
    Dim HndCol As New List(Of Long)
    ''' <summary>
    ''' Word table used by NumberAsText and HundredsTensUnits; it stays Nothing until the first
    ''' conversion builds it.
    ''' </summary>
    Dim NumberText() As String
    Private Sub Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Accept.Click
        Dim CasOvr As Short = 0         'Case override may be applied
        If CasUpp.Checked Then
            CasOvr = 1
        ElseIf CasLow.Checked Then
            CasOvr = 2
        ElseIf CasSen.Checked Then
            CasOvr = 3
        ElseIf CasTit.Checked Then
            CasOvr = 4
        End If

        Dim DsText As DsTextX = Nothing
        Dim DsMText As DsMTextX = Nothing

        ' The progress bar is sized to the handle count and bumped once per handle, including
        ' handles that are skipped.
        ProgressInit(ActEdt, "Processing: ", HndCol.Count)
        For Each Hnd As Long In HndCol
            Select Case ObjTypeX(Hnd)
                Case "MText"
                    If MtextGetX(Hnd, DsMText) Then
                        ' An entity is rewritten only when its whole string is numeric and
                        ' converts without an "Error - " result, so text such as "1,2,3" or a
                        ' number over 18 integer digits is left unchanged.
                        If IsNumeric(DsMText.Text) AndAlso Not NumberAsText(DsMText.Text).StartsWith("Error - ") Then
                            DsMText.Text = NumberAsText(DsMText.Text)
                            DsMText.Text = ToCase(DsMText.Text, CasOvr)
                            ' Passing True writes the new string only, so position, layer, height
                            ' and colour keep their drawing values.
                            MtextUpdateX(Hnd, DsMText, True)
                        End If
                    End If
                Case "DBText"
                    If TextGetX(Hnd, DsText) Then
                        If IsNumeric(DsText.Text) AndAlso Not NumberAsText(DsText.Text).StartsWith("Error - ") Then
                            DsText.Text = NumberAsText(DsText.Text)
                            DsText.Text = ToCase(DsText.Text, CasOvr)
                            TextUpdateX(Hnd, DsText, True)
                        End If
                    End If
            End Select
            ProgressBump(ActEdt)
        Next
        ProgressStop(ActEdt)
        Me.Close()
    End Sub
    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
    Private Sub Help_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Help.Click
        ShowHelp(ActEdt, "annonumwrd.htm")
    End Sub
    Private Sub ObjSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjSel.Click
        ' The form is hidden so the user can pick in the drawing, then shown again afterwards.
        Me.Hide()
        Dim SelTyp(0) As Short
        Dim SelStr(0) As String
        ' The filter matches on entity type name, so only MTEXT and TEXT objects can enter the
        ' handle list.
        SelTyp(0) = DxfCode.Start
        SelStr(0) = "MTEXT,TEXT"
        HndCol = PmtGetSelection("DS> Select Annotation ...", SelTyp, SelStr)
        ' Accept is enabled only after a selection that returns at least one object.
        If HndCol.Count > 0 Then
            ObjRes.Text = "(" & Format(HndCol.Count) & ") " & "Objects Selected"
            Accept.Enabled = True
        End If
        Me.Show()
    End Sub
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then
            SetDark(Me, AppUseBlu)
        End If
        ObjRes.Text = ""
    End Sub
    '/// <summary>
    '/// Converts the numeric Decimal value to it's English language counterpart (if value too large to fit into a VB Long there is no issue)
    '/// </summary>
    '/// <returns>Sample Output: Nine Hundred Forty Five and 13/100</returns>
    Private Function NumberAsText(ByVal NumberIn As Object, Optional ByVal AND_or_CHECK_or_DOLLAR As String = "") As String
        Dim LenInt As Integer, DecNum As String = "", DecPnt As Integer
        Dim UseAnd As Boolean, UseCheck As Boolean, UseDollar As Boolean
        Dim Temp As String, SignVal As String = "", ThisValue As Long, WrkStr As String = ""
        Dim Dollars As String, Cents As String = ""
        Dim CommaCount As Long
        ' In this form the option is never passed, so the "and", cheque and dollar modes are all
        ' off and decimals are read digit by digit after "Point".
        Dim OptStr As String = LCase(AND_or_CHECK_or_DOLLAR)

        UseAnd = (OptStr = "and")
        UseDollar = (OptStr = "dollar")
        UseCheck = (OptStr = "check" Or OptStr = "dollar")
        If NumberText Is Nothing Then
            BuildArray()
        End If
        NumberIn = Trim(NumberIn)
        If Not IsNumeric(NumberIn) Then
            Return "Error - Number improperly formed"
        End If

        ' The split is at the first "." only: "1234.5" gives Temp "1234" and DecNum "5". With no
        ' point, DecPnt is set one past the end so the comma scan below covers the whole string.
        DecPnt = InStr(NumberIn, ".")
        If DecPnt > 0 Then
            DecNum = Mid(NumberIn, DecPnt + 1)
            Temp = Strings.Left(NumberIn, DecPnt - 1)
        Else
            DecPnt = Len(NumberIn) + 1
            Temp = NumberIn
        End If

        If InStr(NumberIn, ",,") Or InStr(NumberIn, ",.") Or InStr(NumberIn, ".,") Or InStr(DecNum, ",") Then
            Return "Error - Improper use of commas"
        End If

        ' Commas are removed and their grouping checked, walking right to left from the point; for
        ' each comma the digits already passed must be a multiple of three. For "1,234" DecPnt is
        ' 6, and the comma at position 2 gives 6-2-1 = 3, which passes. For "12,34" the comma at 3
        ' gives 2, which fails.
        If InStr(NumberIn, ",") Then
            CommaCount = 0
            Temp = ""
            For LenInt = DecPnt - 1 To 1 Step -1
                If Not Mid(NumberIn, LenInt, 1) Like "[,]" Then
                    Temp = Mid(NumberIn, LenInt, 1) & Temp
                Else
                    CommaCount += 1
                    If (DecPnt - LenInt - CommaCount) Mod 3 <> 0 Then
                        Return "Error - Improper use of commas"
                    End If
                End If
            Next
        End If

        ' A leading sign becomes a "Minus " or "Plus " prefix and is removed from Temp.
        If Strings.Left(Temp, 1) Like "[+-]" Then
            SignVal = IIf(Strings.Left(Temp, 1) = "-", "Minus ", "Plus ")
            Temp = Mid(Temp, 2)
        End If
        ' Cheque mode rounds the fraction to two places, and at .995 or more it carries one into
        ' the integer digits. Then "19.999" becomes "20" and "9.996" becomes "10".
        If UseCheck Then
            Dim DecVal As Decimal = Val("." & DecNum)
            DecNum = Mid(Format(DecVal, "0.00"), 3, 2)
            If DecVal >= 0.995 Then
                If Temp = StrDup(Len(Temp), "9") Then
                    Temp = "1" & StrDup(Len(Temp), "0")
                Else
                    For LenInt = Len(Temp) To 1 Step -1
                        If Mid(Temp, LenInt, 1) = "9" Then
                            Mid(Temp, LenInt, 1) = "0"
                        Else
                            Mid(Temp, LenInt, 1) = Val(Mid(Temp, LenInt, 1)) + 1
                            Exit For
                        End If
                    Next
                End If
            End If

        End If
        ' Despite its name, Cents holds the integer digits above the last nine, meaning the
        ' billions and up, so at most 18 integer digits are accepted.
        If Len(Temp) > 9 Then
            Cents = Strings.Left(Temp, Len(Temp) - 9)
            Temp = Strings.Right(Temp, 9)
        End If
        If Len(Cents) > 9 Then
            Return "Error - Number too large"
        End If
        If (Temp Like StrDup(Len(Temp), "#") = False) Or (Cents Like StrDup(Len(Cents), "#") = False And Len(Cents) > 0) Then
            Return "Error - Number improperly formed"
        End If

        ThisValue = 0
        If IsValid(Cents) Then
            ThisValue = CDbl(Cents)
        End If
        ' The high part is counted in billions: "1234567" gives One Quadrillion, Two Hundred
        ' Thirty Four Trillion, Five Hundred Sixty Seven Billion.
        If ThisValue > 999999 Then
            LenInt = ThisValue \ 1000000
            WrkStr = HundredsTensUnits(LenInt) & "Quadrillion "
            ThisValue -= (LenInt * 1000000)
        End If
        If ThisValue > 999 Then
            LenInt = ThisValue \ 1000
            WrkStr = WrkStr & HundredsTensUnits(LenInt) & "Trillion "
            ThisValue -= (LenInt * 1000)
        End If
        If ThisValue > 0 Then WrkStr = WrkStr & HundredsTensUnits(ThisValue) & "Billion "

        ThisValue = Val(Temp)
        ' "Zero " is produced only when both the low nine digits and the high part are empty or
        ' zero, so ".5" reads "Zero Point Five".
        If ThisValue = 0 And Cents = "" Then WrkStr = "Zero "
        If ThisValue > 999999 Then
            LenInt = ThisValue \ 1000000
            WrkStr = WrkStr & HundredsTensUnits(LenInt) & "Million "
            ThisValue -= (LenInt * 1000000)
        End If
        If ThisValue > 999 Then
            LenInt = ThisValue \ 1000
            WrkStr = WrkStr & HundredsTensUnits(LenInt) & "Thousand "
            ThisValue -= (LenInt * 1000)
        End If
        If ThisValue > 0 Then
            ' The optional "and" is dropped for a plain value under 99 with no high part, so small
            ' numbers never read "and Five".
            If CDbl(Temp) < 99 And (Cents = "") Then UseAnd = False
            WrkStr += HundredsTensUnits(ThisValue, UseAnd)      'Adds the 0 - 999 part (odd to process, will just pass the number to be converted)
        End If
        ' In dollar mode the singular forms are chosen only when the phrase is exactly "One ",
        ' since HundredsTensUnits always leaves a trailing space.
        If UseDollar Then
            Dollars = HundredsTensUnits(CInt(DecNum))
            If WrkStr = "One " Then
                WrkStr = WrkStr & "Dollar"
            Else
                WrkStr = WrkStr & "Dollars"
            End If
            If Len(Dollars) > 0 Then
                WrkStr = WrkStr & " and " & Dollars
                If Dollars = "One " Then
                    WrkStr = WrkStr & "Cent"
                Else
                    WrkStr = WrkStr & "Cents"
                End If
            End If
        ElseIf UseCheck Then    'If we are processing a check
            ' Cheque output pads the fraction to two digits, giving, for example, "... and
            ' 13/100".
            WrkStr = WrkStr & "and " & Strings.Left(DecNum & "00", 2)
            WrkStr = WrkStr & "/100"
        ElseIf Len(DecNum) > 0 Then         'The Normal US Method of expression
            WrkStr += "Point"
            ' Each decimal digit is read on its own: "12.05" becomes "Twelve Point Zero Five".
            For LenInt = 1 To Len(DecNum)
                WrkStr = WrkStr & " " & NumberText(CInt(Mid(DecNum, LenInt, 1)))
            Next
        End If
        Return SignVal & WrkStr
    End Function
    ''' <summary>
    ''' Indices 0 to 19 hold the unit and teen words, and 20 to 27 hold Twenty to Ninety;
    ''' HundredsTensUnits relies on this layout through its +18 offset.
    ''' </summary>
    Private Sub BuildArray()
        ReDim NumberText(0 To 27)
        NumberText(0) = "Zero"
        NumberText(1) = "One"
        NumberText(2) = "Two"
        NumberText(3) = "Three"
        NumberText(4) = "Four"
        NumberText(5) = "Five"
        NumberText(6) = "Six"
        NumberText(7) = "Seven"
        NumberText(8) = "Eight"
        NumberText(9) = "Nine"
        NumberText(10) = "Ten"
        NumberText(11) = "Eleven"
        NumberText(12) = "Twelve"
        NumberText(13) = "Thirteen"
        NumberText(14) = "Fourteen"
        NumberText(15) = "Fifteen"
        NumberText(16) = "Sixteen"
        NumberText(17) = "Seventeen"
        NumberText(18) = "Eighteen"
        NumberText(19) = "Nineteen"
        NumberText(20) = "Twenty"
        NumberText(21) = "Thirty"
        NumberText(22) = "Forty"
        NumberText(23) = "Fifty"
        NumberText(24) = "Sixty"
        NumberText(25) = "Seventy"
        NumberText(26) = "Eighty"
        NumberText(27) = "Ninety"
    End Sub
    ''' <summary>
    ''' Renders 0 to 999 as words, each followed by a space, for example 345 as "Three Hundred Forty
    ''' Five "; zero gives an empty string, and callers pass only values in this range.
    ''' </summary>
    Private Function HundredsTensUnits(ByVal TestValue As Integer, Optional ByVal UseAnd As Boolean = False) As String
        Dim TensInt As Integer
        HundredsTensUnits = ""

        If TestValue > 99 Then
            TensInt = TestValue \ 100
            HundredsTensUnits = NumberText(TensInt) & " Hundred "
            TestValue -= TensInt * 100
        End If
        ' When requested, "and " goes after the hundreds part or at the start if there are no
        ' hundreds.
        If UseAnd Then HundredsTensUnits = HundredsTensUnits & "and "

        ' Only values above 20 take a tens word; exactly 20 falls through to the units step, which
        ' reads table entry 20, "Twenty".
        If TestValue > 20 Then
            TensInt = TestValue \ 10
            ' Tens digit 2 maps to index 20 ("Twenty") and 9 to 27 ("Ninety"), hence the +18.
            HundredsTensUnits = HundredsTensUnits & NumberText(TensInt + 18) & " "
            TestValue -= TensInt * 10
        End If
        If TestValue > 0 Then HundredsTensUnits = HundredsTensUnits & NumberText(TestValue) & " "
    End Function
    ''' <summary>
    ''' Opens the text by handle read-only and copies its properties into WrkDat; no path returns
    ''' False.
    ''' </summary>
    Public Function TextGetX(ByVal ObjHnd As Long, ByRef WrkDat As DsTextX) As Boolean
        Dim Doc As Document = Application.DocumentManager.MdiActiveDocument
        Dim Db As Database = Doc.Database
        Using Trans As Transaction = Db.TransactionManager.StartTransaction
            Dim ObjId As ObjectId = Db.GetObjectId(False, New Handle(ObjHnd), 0)
            Dim TextEnt As DBText = CType(Trans.GetObject(ObjId, OpenMode.ForRead), DBText)

            WrkDat.InsPnt = New PointXYZ(TextEnt.Position.X, TextEnt.Position.Y, TextEnt.Position.Z)
            WrkDat.AliPnt = New PointXYZ(TextEnt.AlignmentPoint.X, TextEnt.AlignmentPoint.Y, TextEnt.AlignmentPoint.Z)
            ' The attachment code numbers a 3x3 grid row by row: top row 1-3, middle row 4-6, and
            ' bottom or baseline 7-9. It stays 0 when the horizontal mode is not left, centre or
            ' right.
            WrkDat.Attach = 0
            Select Case TextEnt.VerticalMode
                Case TextVerticalMode.TextTop
                    Select Case TextEnt.HorizontalMode
                        Case TextHorizontalMode.TextLeft : WrkDat.Attach = 1
                        Case TextHorizontalMode.TextCenter : WrkDat.Attach = 2
                        Case TextHorizontalMode.TextRight : WrkDat.Attach = 3
                    End Select
                Case TextVerticalMode.TextVerticalMid
                    Select Case TextEnt.HorizontalMode
                        Case TextHorizontalMode.TextLeft : WrkDat.Attach = 4
                        Case TextHorizontalMode.TextCenter : WrkDat.Attach = 5
                        Case TextHorizontalMode.TextRight : WrkDat.Attach = 6
                    End Select
                Case Else
                    Select Case TextEnt.HorizontalMode
                        Case TextHorizontalMode.TextLeft : WrkDat.Attach = 7
                        Case TextHorizontalMode.TextCenter : WrkDat.Attach = 8
                        Case TextHorizontalMode.TextRight : WrkDat.Attach = 9
                    End Select
            End Select
            WrkDat.Text = TextEnt.TextString
            WrkDat.Layer = TextEnt.Layer
            WrkDat.Color = Color2Value(TextEnt.Color)
            WrkDat.Height = TextEnt.Height
            WrkDat.Width = 0    'We do not read the Width Factor on these
            WrkDat.Rotation = TextEnt.Rotation
            WrkDat.Style = ""   'Ditto text style
            WrkDat.Handle = ObjHnd
        End Using
        TextGetX = True
    End Function
    ''' <summary>
    ''' Writes WrkDat back to the text found by handle; with StrOnl set, only the string changes.
    ''' </summary>
    Public Sub TextUpdateX(ByVal ObjHnd As Long, ByVal WrkDat As DsTextX, Optional ByVal StrOnl As Boolean = False)
        Dim Doc As Document = Application.DocumentManager.MdiActiveDocument
        Dim Db As Database = Doc.Database
        Using Trans As Transaction = Db.TransactionManager.StartTransaction
            Dim ObjId As ObjectId = Db.GetObjectId(False, New Handle(ObjHnd), 0)
            Dim TextEnt As DBText = CType(Trans.GetObject(ObjId, OpenMode.ForWrite), DBText)
            TextEnt.TextString = WrkDat.Text
            If Not StrOnl Then
                TextEnt.Position = New Point3d(WrkDat.InsPnt.X, WrkDat.InsPnt.Y, WrkDat.InsPnt.Z)
                ' The alignment point is written only for a nonzero attachment code, matching the
                ' codes TextGetX assigns.
                If WrkDat.Attach > 0 Then
                    TextEnt.AlignmentPoint = New Point3d(WrkDat.AliPnt.X, WrkDat.AliPnt.Y, WrkDat.AliPnt.Z)
                End If

                ' A height of zero or less is replaced by 1, and the layer passes through
                ' LayerCheckAddX before it is assigned.
                TextEnt.Height = IIf(WrkDat.Height > 0, WrkDat.Height, 1)
                TextEnt.Layer = LayerCheckAddX(WrkDat.Layer)
                TextEnt.Color = Value2Color(WrkDat.Color)
            End If
            Trans.Commit()
        End Using
    End Sub
End Class
