' Loads a table of alias, command and description rows from a data file in the application
' directory and lets the user edit, import, search and export them. On Accept it saves the rows
' back to that file and writes a LISP file with one defun per alias. It then asks the active
' editor to load that LISP file. The data file holds a row count on its first line, then three
' lines per row. MainForm_Load reads this layout and Accept_Click writes it. GetCommands reflects
' over the running assembly to collect registered command names, which Accept uses to decide how
' each command is wrapped.
Imports Bricscad.ApplicationServices

Imports Teigha.Runtime

Imports DotNetSupp

Imports System.Text

Public Class QuickKeys

    ''' <summary>
    ''' Path of the rows file. It is set at load and then redirected to quikusr.dat, and stays empty
    ''' when no data file exists, which Accept reports as "Source List Not Saved!".
    ''' </summary>
    Private KeyFil As String = ""
    ''' <summary>
    ''' Kept between searches so the Find prompt shows the previous term as its default.
    ''' </summary>
    Private FndStr As String = ""
    ''' <summary>
    ''' Help topic key passed to ShowHelp.
    ''' </summary>
    Private ObjKey As String = "GenQuiKey"

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click

        ' Writes the count line and then three trimmed lines per row, in the same order
        ' MainForm_Load reads them back.
        If DotNetSupp.GenStrings.IsValid(KeyFil) Then
            FileOpen(1, KeyFil, OpenMode.Output)
            PrintLine(1, Format(PrcGrd.RowCount))
            For I As Int16 = 0 To PrcGrd.RowCount - 1
                PrintLine(1, Trim(PrcGrd(0, I).Value))
                PrintLine(1, Trim(PrcGrd(1, I).Value))
                PrintLine(1, Trim(PrcGrd(2, I).Value))
            Next
            FileClose(1)
        Else
            MsgBox("Source List Not Saved!", MsgBoxStyle.Exclamation)
        End If
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        ' Global names of the commands defined in this assembly. With markedOnly False, exported
        ' types are scanned when the assembly has no CommandClass attribute.
        Dim ValLst As New List(Of String)(GetCommands(asm, False))
        ' The generated LISP file sits in the application directory and is overwritten on every
        ' Accept.
        Dim NewFil As String = My.Application.Info.DirectoryPath & "\" & "quikrun.lsp"
        FileOpen(1, NewFil, OpenMode.Output)
        PrintLine(1, ";------------------------------------")
        PrintLine(1, ";     QuickKeys Generated Code")
        PrintLine(1, ";  Copyright (C) 1994-2020, AlreMex")
        PrintLine(1, ";      All Rights Reserved")
        PrintLine(1, ";------------------------------------")
        PrintLine(1, "")
        For I As Integer = 0 To PrcGrd.RowCount - 1
            Dim [Alias] As String = CType(PrcGrd(0, I).Value, String)
            Dim Command As String = CType(PrcGrd(1, I).Value, String)
            Dim Descript As String = CType(PrcGrd(2, I).Value, String)
            ' Only the first space-separated word is checked against the command names.
            Dim TstCmd As String = GenStrings.SplitFirst(Command, " ")
            ' A command whose first word is not one of those names, and which does not start with
            ' "(", is emitted as a LISP call, so "FOO 1" becomes "(c:FOO 1)".
            If Not GenStrings.Contains(ValLst, TstCmd, True) AndAlso Mid(Command, 1, 1) <> "(" Then
                Command = "(c:" & Command & ")"
            End If

            ' Parenthesised commands become the defun body as they stand. For example, alias "FF"
            ' with command "FOO 1" becomes (defun C:FF () (c:FOO 1) (princ)).
            If Mid(Command, 1, 1) = "(" Then
                PrintLine(1, "(defun C:" & [Alias] & " ()")
                PrintLine(1, "  " & Command)
                PrintLine(1, "  (princ)")
                PrintLine(1, ")")
            Else
                ' Known command names become a (command ...) call with each space-separated word
                ' quoted. For example, "ZOOM E" gives (command "ZOOM" "E"). Two spaces in a row
                ' produce an empty "" argument.
                Dim J As Integer = 0
                Dim Prms() As String = Command.Split(New Char() {" "c})
                PrintLine(1, "(defun C:" & [Alias] & " ()")
                Print(1, "  (command ")
                For Each S In Prms
                    Print(1, """" & S & """")
                    ' J counts the words written so far, so only the last word closes the call and
                    ' ends the line.
                    If J < UBound(Prms) Then
                        Print(1, " ")
                    Else
                        PrintLine(1, ")")
                    End If
                    J += 1
                Next
                PrintLine(1, "  (princ)")
                PrintLine(1, ")")
            End If
        Next
        FileClose(1)
        ' The trailing Chr(13) submits the load expression, so the new aliases are defined in the
        ' current session.
        SupExtEditor.SendCommand(SupExtEditor.ActEdt, "(load " & Chr(34) & "quikrun" & Chr(34) & ")(princ)" & Chr(13), False, False, False)
        Me.Close()

    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click

        ' Only Cancel resets USERI5 to 0. Accept closes without touching it.
        Bricscad.ApplicationServices.Application.SetSystemVariable("USERI5", 0)
        Me.Close()

    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then
            GenForms.SetDark(Me, AppSupport.AppUseBlu)
        End If
        Dim FilNam As String = My.Application.Info.DirectoryPath & "\"

        ' The user file takes priority over the source file when both exist.
        If IO.File.Exists(FilNam & "quikusr.dat") Then
            KeyFil = FilNam & "quikusr.dat"
        ElseIf IO.File.Exists(FilNam & "quiksrc.dat") Then
            KeyFil = FilNam & "quiksrc.dat"
        End If
        If GenStrings.IsValid(KeyFil) Then
            PrcGrd.SuspendLayout()
            ' Auto-sizing is off while rows are filled and restored afterwards, so widths are
            ' computed after all values are in place.
            PrcGrd.Columns("AliCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            PrcGrd.Columns("CmdCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            PrcGrd.Columns("DesCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Using reader As New IO.StreamReader(KeyFil, System.Text.Encoding.Default)
                ' The first line is the row count. If it is zero or less, no rows are added and
                ' the loop does not run.
                Dim Cnt As Integer = GenStrings.ToInteger(reader.ReadLine)
                ' Adds Cnt empty rows at once. The loop then fills them by index, three lines per
                ' row.
                If Cnt > 0 Then PrcGrd.Rows.Add(Cnt)
                For I As Integer = 0 To Cnt - 1
                    PrcGrd(0, I).Value = reader.ReadLine
                    PrcGrd(1, I).Value = reader.ReadLine
                    PrcGrd(2, I).Value = reader.ReadLine
                Next
                reader.Close()
            End Using
            PrcGrd.Columns("AliCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            PrcGrd.Columns("CmdCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            PrcGrd.Columns("DesCol").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            PrcGrd.ResumeLayout()
            Me.Text = "ZalvaVio Quick Keys [" & KeyFil & "]"
            ' A read-only file disables Accept and every editing button. The grid can then only be
            ' changed from code, though Find, copy and the exports still work.
            If (GetAttr(KeyFil) And FileAttribute.ReadOnly) Then
                Accept.Enabled = False
                TbrImp.Enabled = False
                TbrAdd.Enabled = False
                TbrIns.Enabled = False
                TbrDel.Enabled = False
                TbrUpp.Enabled = False
                TbrDnn.Enabled = False
                TbrSrt.Enabled = False
                TbrCut.Enabled = False
                TbrCpy.Enabled = False
                TbrPst.Enabled = False
                PrcGrd.EditMode = DataGridViewEditMode.EditProgrammatically
                Me.Text = Me.Text & " (READ ONLY)"
            End If
            ' After loading, KeyFil always points at quikusr.dat. Saving therefore never writes to
            ' quiksrc.dat, even when the rows came from it.
            KeyFil = FilNam & "quikusr.dat"
        Else
            MsgBox("Quick Keys Source File Not Found! ", MsgBoxStyle.Exclamation)
            ' With no data file, KeyFil stays empty and Accept is disabled. The other editing
            ' buttons remain usable.
            Accept.Enabled = False
        End If

    End Sub

    Private Sub RowAdd_Click(sender As Object, e As EventArgs) Handles TbrAdd.Click

        GenDataGrid.RowAdd(PrcGrd)
        PrcGrd.Focus()

    End Sub

    Private Sub RowDel_Click(sender As Object, e As EventArgs) Handles TbrDel.Click

        GenDataGrid.RowDelete(PrcGrd)

    End Sub

    Private Sub RowIns_Click(sender As Object, e As EventArgs) Handles TbrIns.Click

        GenDataGrid.RowInsert(PrcGrd)

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click

        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)

    End Sub

    Private Sub TbrCpy_Click(sender As Object, e As EventArgs) Handles TbrCpy.Click

        ' Copies the selected cells in the grid's own clipboard format.
        System.Windows.Forms.Clipboard.SetDataObject(PrcGrd.GetClipboardContent)

    End Sub

    Private Sub TbrCut_Click(sender As Object, e As EventArgs) Handles TbrCut.Click

        GenDataGrid.Cut(PrcGrd)

    End Sub

    Private Sub TbrDnn_Click(sender As Object, e As EventArgs) Handles TbrDnn.Click

        GenDataGrid.MoveRowsDown(PrcGrd)

    End Sub

    Private Sub TbrExl_Click(sender As Object, e As EventArgs) Handles TbrExl.Click

        GenDataGrid.SendToExcel(PrcGrd, False)

    End Sub

    Private Sub TbrFnd_Click(sender As Object, e As EventArgs) Handles TbrFnd.Click

        FndStr = InputBox("Find:", Me.Text, FndStr)
        If DotNetSupp.GenStrings.IsValid(FndStr) Then
            Dim RowNdx As Integer = 0
            Dim FndFlg As Boolean = False
            If Not PrcGrd.CurrentCell Is Nothing Then
                ' Searching starts at the row after the current cell, so repeated Find steps
                ' through the matches. It does not wrap, so passing the last match ends in "String
                ' Not Found".
                RowNdx = PrcGrd.CurrentCell.RowIndex + 1
            End If
            For Row As Integer = RowNdx To PrcGrd.RowCount - 1
                Dim Cmd As String = PrcGrd(1, Row).Value
                Dim Dsc As String = PrcGrd(2, Row).Value
                ' Like treats the term as a pattern, so "Z*" matches "ZOOM". Contains looks for
                ' the literal text. Only the command and description columns are searched, not the
                ' alias.
                If (Cmd Like FndStr) OrElse ((Dsc Like FndStr)) OrElse (Cmd IsNot Nothing AndAlso Cmd.Contains(FndStr)) OrElse (Dsc IsNot Nothing AndAlso Dsc.Contains(FndStr)) Then
                    PrcGrd.FirstDisplayedScrollingRowIndex = Row
                    PrcGrd.CurrentCell = PrcGrd(0, Row)
                    PrcGrd.Rows(Row).Selected = True
                    FndFlg = True
                    Exit For
                End If
            Next
            If FndFlg Then Exit Sub
            MsgBox("String Not Found", MsgBoxStyle.Exclamation, Me.Text)
        End If

    End Sub

    Private Sub TbrImp_Click(sender As Object, e As EventArgs) Handles TbrImp.Click

        Dim Acad As String, [Alias] As String, Comand As String, Descrip As String
        Dim FndFlg As Boolean
        Dim ImpDlg As New OpenFileDialog()
        ' The ? wildcard matches one extension character, so files such as *.qk1 or *.qk2 are
        ' offered.
        ImpDlg.Filter = "QuickKeys Import File (*.qk?)|*.qk?"
        ImpDlg.Title = "Select File to Import"
        ImpDlg.InitialDirectory = My.Application.Info.DirectoryPath & "\Data"
        If ImpDlg.ShowDialog() = DialogResult.OK Then
            Dim FilNam As String = ImpDlg.FileName
            FileOpen(1, FilNam, OpenMode.Input)
            Try
            ' The first line is a format tag. Only "QK2" entries carry a third description line.
            ' The next two lines are skipped, and the fourth holds the entry count.
            Acad = LineInput(1)
            LineInput(1)
            LineInput(1)
            ' CInt throws on a non-numeric count. Finally still closes file number 1, which
            ' Accept_Click also uses, and the exception then leaves this handler.
            Dim NumFile As Integer = CInt(LineInput(1))
            For I As Integer = 1 To NumFile
                [Alias] = LineInput(1)
                Comand = LineInput(1)
                If Acad = "QK2" Then
                    Descrip = LineInput(1)
                Else
                    Descrip = ""
                End If
                FndFlg = False
                For Count = 0 To PrcGrd.RowCount - 1
                    ' Aliases match regardless of case. A declined overwrite still counts as found, so
                    ' no duplicate row is added.
                    Dim CurNam As String = System.Convert.ToString(PrcGrd(0, Count).Value).ToUpper
                    If CurNam = [Alias].ToUpper Then
                        If MsgBox("Overwrite Alias [" & [Alias] & "]", MsgBoxStyle.YesNo, "QuickKeys Alias Found") = MsgBoxResult.Yes Then
                            PrcGrd(0, Count).Value = [Alias]
                            PrcGrd(1, Count).Value = Comand
                            PrcGrd(2, Count).Value = Descrip
                        End If
                        FndFlg = True
                        Exit For
                    End If
                Next
                ' New aliases are appended after the existing rows, not sorted in.
                If Not FndFlg Then PrcGrd.Rows.Add([Alias], Comand, Descrip)
            Next
            Finally
            FileClose(1)
            End Try
        End If
        Accept.Focus()

    End Sub

    Private Sub TbrPrt_Click(sender As Object, e As EventArgs) Handles TbrPrt.Click

        SupExtDataGrid.SendToBrowser(PrcGrd)

    End Sub

    Private Sub TbrPst_Click(sender As Object, e As EventArgs) Handles TbrPst.Click

        GenDataGrid.Paste(PrcGrd)

    End Sub

    Private Sub TbrSav_Click(sender As Object, e As EventArgs) Handles TbrSav.Click

        GenDataGrid.SendToFile(PrcGrd)

    End Sub

    Private Sub TbrSrt_Click(sender As Object, e As EventArgs) Handles TbrSrt.Click

        ' Sorts the rows on the alias column.
        GenDataGrid.Sort(PrcGrd, 0, "A")

    End Sub

    Private Sub TbrTbl_Click(sender As Object, e As EventArgs) Handles TbrTbl.Click

        SupExtDataGrid.SendToTable(PrcGrd)

    End Sub

    Private Sub TbrUpp_Click(sender As Object, e As EventArgs) Handles TbrUpp.Click

        GenDataGrid.MoveRowsUp(PrcGrd)

    End Sub

    Private Sub TbrWrd_Click(sender As Object, e As EventArgs) Handles TbrWrd.Click

        GenDataGrid.SendToWord(PrcGrd, False)

    End Sub

    ''' <summary>
    ''' Returns the GlobalName of each CommandMethod attribute found on the public methods of the
    ''' candidate types. A method with several attributes contributes several names.
    ''' </summary>
    Private Function GetCommands(asm As Reflection.Assembly, markedOnly As Boolean) As String()
        Dim commands As New Collections.Specialized.StringCollection()
        ' The CommandClass attribute can apply to a module, too
        Dim attbs As Object() = asm.GetCustomAttributes(GetType(CommandClassAttribute), True)
        Dim types As Type()
        Dim attbCount As Integer = attbs.Length
        ' When the assembly names command classes, only those classes are scanned and exported
        ' types are ignored.
        If attbCount > 0 Then
            types = New Type(attbCount - 1) {}
            For i As Integer = 0 To attbCount - 1
                Dim ccadAttb As CommandClassAttribute = TryCast(attbs(i), CommandClassAttribute)
                If ccadAttb IsNot Nothing Then
                    types(i) = ccadAttb.Type
                End If
            Next
        Else
            ' With markedOnly True and no CommandClass attribute, no types are scanned and the
            ' result is empty.
            If markedOnly Then
                types = New Type() {}
            Else
                Try
                    types = asm.GetExportedTypes()
                Catch ex As Reflection.ReflectionTypeLoadException
                    ' The types that load are listed (ImgCharExtract needs WPF, which isn't everywhere).
                    types = ex.Types.Where(Function(x) x IsNot Nothing).ToArray
                End Try
            End If
        End If
        For Each t As Type In types
            ' GetMethods returns public methods only, so commands on non-public methods are not
            ' collected.
            Dim meths As Reflection.MethodInfo() = t.GetMethods()
            For Each meth As Reflection.MethodInfo In meths
                attbs = meth.GetCustomAttributes(GetType(CommandMethodAttribute), True)
                For Each attb As CommandMethodAttribute In attbs
                    commands.Add(attb.GlobalName)
                Next
            Next
        Next
        ' An empty collection gives New String(-1) {}, a zero-length array, so the caller's list
        ' is simply empty.
        Dim retVal As String() = New String(commands.Count - 1) {}
        commands.CopyTo(retVal, 0)
        Return retVal
    End Function


End Class
