' Lets the user view, change, save, load and print Bricscad system variables from a list filtered
' by the running version. On load the form builds a four-column table from
' DwgVariables.AllVarDetails, lists the names valid for that version, and opens an undo group that
' Accept or Cancel later closes. Selecting a name reads the live value into the text box as text,
' and applying or loading converts text back using the type of the variable's current value. Save
' and load share a three-line header followed by one name¦value line per variable, and printing
' sends the same values to a browser grid.
Imports System.Windows
Imports System.IO
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenFormat


Public Class VariableEdit

    ''' <summary>
    ''' HlpFil gets the full path of acad_acr.chm when it is found; otherwise HlpFol gets the first
    ''' support-path folder whose name ends in HELP.
    ''' </summary>
    Private HlpFil, HlpFol As String

    ''' <summary>
    ''' Rows of accepted variables: column 0 is the lowest and column 1 the highest version the
    ''' variable applies to, column 2 is Y for read-only or N for editable, and column 3 is the name
    ''' shown in the list.
    ''' </summary>
    Private VarArr As String(,)

    ''' <summary>
    ''' Key passed to ShowHelp to pick this form's help topic.
    ''' </summary>
    Private ObjKey As String = "GenVarEdt"

    ''' <summary>
    ''' Text restored by Reset: it is set to the read value on selection and to the submitted text
    ''' on apply.
    ''' </summary>
    Private VarBak As String
    ''' <summary>
    ''' These fields are scratch values reused by several handlers, and each handler sets them
    ''' before reading them.
    ''' </summary>
    Private VarNam As String
    Private VarSet As String
    Private VarStr As String

    ''' <summary>
    ''' Accept only closes the undo group opened at load, so the changes made while the form was
    ''' open stay in place.
    ''' </summary>
    Private Sub Accept_Click(sender As System.Object, e As System.EventArgs) Handles Accept.Click
        SendCommand(ActEdt, "_.UNDO _E" & vbCr, False, False, False)
        Me.Close()
    End Sub

    Private Sub Cancel_Click(sender As System.Object, e As System.EventArgs) Handles Cancel.Click
        ' Cancel sends the _B option before closing the same group with _E, whereas Accept sends
        ' only _E.
        SendCommand(ActEdt, "_.UNDO _B" & vbCr, False, False, False)
        SendCommand(ActEdt, "_.UNDO _E" & vbCr, False, False, False)
        Me.Close()
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then SetDark(Me, AppUseBlu)
        Dim Arr() As String
        ' An empty result means the help file was not found, so the semicolon-separated support
        ' path is scanned for a folder ending in HELP in any letter case, and the first match
        ' wins.
        HlpFil = FindInPath(ActEdt, "acad_acr.chm", True)
        If HlpFil.Length = 0 Then
            Arr = SupportPath(ActEdt).Split(CChar(";"))
            For Each Str As String In Arr
                If Str.ToUpper.EndsWith("HELP") Then
                    HlpFol = Str
                    Exit For
                End If
            Next
        End If
        ' The table must be filled before the version filter below reads it.
        VarSysFill()
        Dim Vers As Single = VersionNum(ActEdt)
        ' A variable is listed when the version lies within its inclusive range. For example, at
        ' version 21.2 a row with bounds 19 and 22 is listed and one with bounds 22 and 24 is not.
        ' If VarSysFill kept no rows, the upper bound is -1 and nothing is listed.
        For VarNum As Short = 0 To VarArr.GetUpperBound(0)
            If Vers >= CSng(VarArr(VarNum, 0)) AndAlso Vers <= CSng(VarArr(VarNum, 1)) Then
                VarLst.Items.Add(VarArr(VarNum, 3))
            End If
        Next
        ' Opens the undo group that Accept or Cancel closes with _E.
        SendCommand(ActEdt, "_.UNDO _G" & vbCr, False, False, False)
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub VarChg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VarChg.Click
        VarBak = VarVal.Text  ' backup Value Text to VarBak
        VarRes.Enabled = True  ' just attempted change so now should be able to be reset
        VarNam = VarLst.Text
        VarSet = VarVal.Text
        ' VarDoChange returns False when the text can't be converted to the variable's current
        ' type or the set call throws, and the text box keeps the entered value.
        If Not VarDoChange(VarNam, VarSet) Then MsgBox("Error Setting Variable", MsgBoxStyle.Exclamation, Text)
    End Sub

    ''' <summary>
    ''' The conversion is chosen from the runtime type of the variable's present value, so the text
    ''' must parse as that type: "abc" for an Integer variable makes CInt throw. The parameters and
    ''' the local VarArr shadow the fields of the same names, so those fields are not touched here.
    ''' </summary>
    Private Function VarDoChange(VarNam As String, VarSet As String) As Boolean
        Dim Succeed As Boolean = True
        Dim Ival As Object
        Dim VarArr() As String
        Try
            Ival = Bricscad.ApplicationServices.Application.GetSystemVariable(VarNam)
            Select Case VarType(Ival)
                Case VariantType.Integer
                    Bricscad.ApplicationServices.Application.SetSystemVariable(VarNam, CInt(VarSet))
                Case VariantType.Long
                    Bricscad.ApplicationServices.Application.SetSystemVariable(VarNam, CLng(VarSet))
                Case VariantType.Short
                    Bricscad.ApplicationServices.Application.SetSystemVariable(VarNam, CShort(VarSet))
                Case VariantType.Single
                    Bricscad.ApplicationServices.Application.SetSystemVariable(VarNam, CSng(VarSet))
                Case VariantType.Double
                    Bricscad.ApplicationServices.Application.SetSystemVariable(VarNam, CDbl(VarSet))
                ' 8197 is VariantType.Array combined with VariantType.Double, an array of doubles.
                ' The comma-separated numbers are written into the existing array, so its length
                ' is kept: "1,2" fills two elements, a third number is read only when the array
                ' has three, and fewer than two numbers throws.
                Case 8197
                    VarArr = VarSet.Split(CChar(","))
                    Ival(0) = CDbl(VarArr(0))
                    Ival(1) = CDbl(VarArr(1))
                    If UBound(Ival) = 2 Then Ival(2) = CDbl(VarArr(2))
                    Bricscad.ApplicationServices.Application.SetSystemVariable(VarNam, Ival)
                Case Else
                    MsgBox("Unrecognized Variable Type - Contact AlreMex!", MsgBoxStyle.Exclamation)
            End Select
        Catch ex As Exception
            ' Any exception from reading, converting or setting lands here, so callers see only
            ' False.
            Succeed = False
        End Try
        Return Succeed
    End Function

    Private Sub VarLod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VarLod.Click
        Dim LodFil As New Windows.Forms.OpenFileDialog
        Dim IrsAcc As Short
        Dim CheStr As String
        Dim MyStrg As String
        With LodFil
            .Filter = "Program Variable Files (*.pvf)|*.pvf"
            .Title = "Select File to Load"
            If .ShowDialog = DialogResult.OK Then
                Cursor = Cursors.WaitCursor
                ' File number 1 is used by the Visual Basic file functions, and the Finally block
                ' closes it and restores the cursor even when a line fails to parse.
                FileOpen(1, .FileName, OpenMode.Input)
                Try
                ' The first line selects the format and the next two header lines are discarded,
                ' so a first line other than PVF or PVF2 loads nothing.
                CheStr = LineInput(1)
                MyStrg = LineInput(1)
                MyStrg = LineInput(1)
                Select Case CheStr
                    Case "PVF"
                        Do
                            MyStrg = LineInput(1).Trim
                            ' Take a trimmed line such as ("ORTHOMODE" 1): the outer characters
                            ' are stripped, the closing quote of the name is found at 11, the name
                            ' is the nine characters between the quotes, and the value starts two
                            ' characters after that quote, giving 1.
                            MyStrg = Mid(MyStrg, 2, Len(MyStrg) - 2)
                            IrsAcc = InStr(2, MyStrg, Chr(34))
                            VarNam = Mid(MyStrg, 2, IrsAcc - 2)
                            VarStr = Mid(MyStrg, IrsAcc + 2, Len(MyStrg) - IrsAcc)
                            If Mid(VarStr, 1, 1) = Chr(34) Then VarStr = Mid(VarStr, 2, Len(VarStr) - 2)
                            ' Doubled backslashes in the value are collapsed to single ones.
                            VarStr = Replace(VarStr, "\\", "\")
                            ' The result is not checked, so a line whose value can't be applied is
                            ' passed over and loading continues.
                            VarDoChange(VarNam, VarStr)
                        Loop Until EOF(1)
                    Case "PVF2"
                        Do
                            MyStrg = LineInput(1).Trim
                            ' PVF2 lines hold the name and the value separated by a broken bar, as
                            ' VarSav writes them, so a comma-separated point value stays whole.
                            Dim VarArr() As String = MyStrg.Split(CChar("¦"))
                            VarNam = VarArr(0)
                            VarStr = VarArr(1)
                            VarDoChange(VarNam, VarStr)
                        Loop Until EOF(1)
                End Select
                Finally
                FileClose(1)
                Cursor = Cursors.Default
                End Try
            End If
        End With
    End Sub

    Private Sub VarLst_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles VarLst.SelectedIndexChanged
        Dim Var As Object
        VarNam = VarLst.Text
        AcdHlp.DocumentText = "Bricscad currently does not contain detailed help on system variables."
        ' UBound on the two-dimensional table gives the last row index, and the search stops at
        ' the first row whose column 3 matches the selected name.
        For Num As Integer = 0 To UBound(VarArr)
            If VarArr(Num, 3) = VarNam Then
                ' Y makes the value read-only and disables Apply, N enables both, and any other
                ' flag leaves both controls as they were.
                Select Case VarArr(Num, 2)
                    Case "Y"
                        VarVal.ReadOnly = True
                        VarChg.Enabled = False
                    Case "N"
                        VarVal.ReadOnly = False
                        VarChg.Enabled = True
                End Select
                Var = Bricscad.ApplicationServices.Application.GetSystemVariable(VarNam)
                ' Doubles go through FormatSig at 16, and arrays of doubles and points are joined
                ' by commas, which is the text VarDoChange expects back. Integer and string values
                ' go through CStr.
                Select Case VarType(Var)
                    Case VariantType.Double
                        VarStr = FormatSig(CDbl(Var), 16)
                    Case VariantType.Integer, VariantType.Long, VariantType.Short, VariantType.String
                        VarStr = CStr(Var)
                    Case 8197
                        VarStr = FormatSig(CDbl(Var(0)), 16) & "," & FormatSig(CDbl(Var(1)), 16)
                        If UBound(Var) = 2 Then
                            VarStr = VarStr & "," & FormatSig(CDbl(Var(2)), 16)
                        End If
                    Case Else
                        VarStr = ""
                        ' Point types land in Case Else, so they are tested with TypeOf, and .X,
                        ' .Y and .Z are resolved late through the Object variable.
                        If TypeOf Var Is Point3d Then
                            VarStr = FormatSig(Var.X, 16) & "," & FormatSig(Var.Y, 16) & "," & FormatSig(Var.Z, 16)
                        ElseIf TypeOf Var Is Point2d Then
                            VarStr = FormatSig(Var.X, 16) & "," & FormatSig(Var.Y, 16)
                        Else
                            MsgBox("Unrecognized Variable Type - Contact AlreMex!", MsgBoxStyle.Exclamation)
                        End If
                End Select
                ' Storing the read value lets Reset restore it after the user edits the box.
                VarBak = VarStr
                VarVal.Text = VarStr
                Exit For
            End If
        Next
    End Sub

    Private Sub VarRes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles VarRes.Click
        ' Only the text box changes, and the variable itself is set again only when Apply is
        ' pressed.
        VarVal.Text = VarBak
    End Sub

    Private Sub VarPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VarPrt.Click
        ' An unbound grid is built in memory only to carry the rows and is never placed on the
        ' form.
        Dim Html As New DataGridView
        With Html
            .RowHeadersVisible = False
            .Columns.Add("_Name", "Name")
            .Columns.Add("_Value", "Value")
            For Num As Integer = 0 To VarLst.Items.Count - 1
                VarNam = CStr(VarLst.Items(Num))
                VarStr = ""
                ' Values are read live for each listed name, so the output shows the current
                ' settings rather than unapplied text in the box.
                Dim SysVar As Object = Bricscad.ApplicationServices.Application.GetSystemVariable(VarNam)
                Select Case VarType(SysVar)
                    Case VariantType.String, VariantType.Short, VariantType.Integer, VariantType.Long
                        VarStr = CStr(SysVar)
                    Case VariantType.Double
                        VarStr = FormatSig(CDbl(SysVar), 16)
                    Case 8197
                        VarStr = FormatSig(CDbl(SysVar(0)), 16) & "," & FormatSig(CDbl(SysVar(1)), 16)
                        If UBound(SysVar) = 2 Then VarStr = VarStr & "," & FormatSig(CDbl(SysVar(2)), 16)
                    ' Single, Currency, Date and any unknown type are written with an empty value,
                    ' a point structure as x,y[,z]. Unlike the selection handler, no message is shown here.
                    Case VariantType.Single
                    Case VariantType.Currency
                    Case VariantType.Date
                    Case Else
                        If TypeOf SysVar Is Point3d Then VarStr = FormatSig(SysVar.X, 16) & "," & FormatSig(SysVar.Y, 16) & "," & FormatSig(SysVar.Z, 16)
                        If TypeOf SysVar Is Point2d Then VarStr = FormatSig(SysVar.X, 16) & "," & FormatSig(SysVar.Y, 16)
                End Select
                .Rows.Add(VarNam, VarStr)
            Next Num
        End With
        SendToBrowser(Html)
    End Sub

    Private Sub VarSav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VarSav.Click
        Dim OutFil As New Windows.Forms.SaveFileDialog
        With OutFil
            .Filter = "Program Variable Files (*.pvf)|*.pvf"
            .Title = "Specify Output File"
            If .ShowDialog = DialogResult.OK Then
                Cursor = Cursors.WaitCursor
                ' The three header lines match what VarLod reads and discards, and the first,
                ' PVF2, selects the bar-separated format.
                FileOpen(1, .FileName, OpenMode.Output)
                PrintLine(1, "PVF2")
                PrintLine(1, "Program Variable File")
                PrintLine(1, "---------------------")
                For Num As Short = 0 To VarLst.Items.Count - 1
                    VarNam = VarLst.Items(Num)
                    VarStr = ""
                    Dim SysVar As Object = Bricscad.ApplicationServices.Application.GetSystemVariable(VarNam)
                    ' The same conversions as the print handler are used, so Single, Currency and
                    ' Date values are saved as empty text.
                    Select Case VarType(SysVar)
                        Case VariantType.String, VariantType.Short, VariantType.Integer, VariantType.Long
                            VarStr = CStr(SysVar)
                        Case VariantType.Double
                            VarStr = FormatSig(CDbl(SysVar), 16)
                        Case 8197
                            VarStr = FormatSig(CDbl(SysVar(0)), 16) & "," & FormatSig(CDbl(SysVar(1)), 16)
                            If UBound(SysVar) = 2 Then VarStr = VarStr & "," & FormatSig(CDbl(SysVar(2)), 16)
                        Case VariantType.Single
                        Case VariantType.Currency
                        Case VariantType.Date
                        Case Else
                            If TypeOf SysVar Is Point3d Then VarStr = FormatSig(SysVar.X, 16) & "," & FormatSig(SysVar.Y, 16) & "," & FormatSig(SysVar.Z, 16)
                            If TypeOf SysVar Is Point2d Then VarStr = FormatSig(SysVar.X, 16) & "," & FormatSig(SysVar.Y, 16)
                    End Select
                    ' Each line is the name, a broken bar and the value: a variable holding 1 is
                    ' written as its name followed by ¦1.
                    PrintLine(1, VarNam & "¦" & VarStr)
                Next Num
                FileClose(1)
                Cursor = Cursors.Default
            End If
        End With
    End Sub

    Private Sub VarSysFill()
        ' Each detail string is comma-separated with at least five fields. Rows whose field 3 is D
        ' are dropped, and the rest keep fields 0, 1, 2 and 4 as the four table columns.
        Dim AllVar As List(Of String) = DwgVariables.AllVarDetails
        Dim AccVar As New List(Of String)
        For Each VarStr As String In AllVar
            Dim Temp() As String = VarStr.Split(CChar(","))
            If Temp(3) <> "D" Then AccVar.Add(VarStr)
        Next
        ' If every row is dropped, the first dimension gets an upper bound of -1, leaving the
        ' table empty.
        ReDim VarArr(AccVar.Count - 1, 3)
        For VarNum As Integer = 0 To AccVar.Count - 1
            Dim StrArr() As String = AccVar.Item(VarNum).Split(CChar(","))
            VarArr(VarNum, 0) = StrArr(0)
            VarArr(VarNum, 1) = StrArr(1)
            VarArr(VarNum, 2) = StrArr(2)
            VarArr(VarNum, 3) = StrArr(4)
        Next
    End Sub

End Class
