' Provides AutoCAD commands that link MTEXT entities to external .txt or .rtf files, plus commands
' that reformat, join or modify selected MTEXT. A link is stored as extended data under the ExtApp
' application name, with the file path in the second xdata slot. ExtLink, ExtPlace and ExtChange
' create or retarget a link, ExtReplace and ExtRemove edit or drop it, and ExtUpdAll and ExtUpdSel
' refresh text from the file. ExtChange, ExtLink, ExtUpdAll and ExtUpdSel all refresh through
' ExtUpdSub, which reads the file and writes its text into the entity through GenOther.
' MultiFormat, JoinLines and Modify work on entities directly inside transactions on the active
' database and save prompt answers in the registry as the next defaults.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput

Public Module MtxCmdUtils

    ''' <summary>
    ''' Registered application name for the link xdata. It is the 1001 group value in every xdata
    ''' list built here and the filter value that finds linked MTEXT, so changing it stops these
    ''' commands from finding links already saved in drawings.
    ''' </summary>
    Private Const ExtApp As String = "DSTP_EXTMTXT"

    '===============================================================================================
    ' MTEXT Modify Commands
    '===============================================================================================


    Public Sub ExtChange()

        ' Lets the user repoint a linked MTEXT at another file. The stored path from the xdata
        ' seeds the open dialog, and the chosen file is handed to ExtUpdSub, which loads its text
        ' and writes that path back. A picked MTEXT with no ExtApp xdata ends the command with no
        ' message.
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim ObjId As Long = 0
        Dim strPmt As String = "DS> Select MTEXT Object: "
        Dim strErr As String = ""
        Dim ptDum As New GenTypeDef.PointXYZ
        Dim strObjTyp As String = "MTEXT"

        Dim DocFil As String

        ' PmtGetObject fills ObjId for the picked object; when it returns False, nothing below
        ' runs.
        If AcdApp.PmtGetObject(strPmt, ObjId, ptDum, strObjTyp, strErr) Then

            Dim Mtx As New GenTypeDef.DsMtextX
            GenOther.MtextGetX(ObjId, Mtx)

            ' get properties

            Dim Typ() As Short = Nothing
            Dim Dat() As Object = Nothing

            If GenOther.ObjXdataGetX(ObjId, ExtApp, Typ, Dat) Then

                ' Index 1 holds the file path and index 0 the application name, the same layout
                ' that ExtLink and ExtPlace write.
                DocFil = Dat(1)

                Using ofd As New System.Windows.Forms.OpenFileDialog

                    ofd.Filter = "All Supported Formats|*.rtf;*.txt" _
                        & "|Rich Text Format (*.rtf)|*.rtf" _
                        & "|Plain Text Format (*.txt)|*.txt"
                    ofd.Title = "Select Document"
                    ' Opening in the folder of the current link, with its name preselected, lets
                    ' the user confirm the same file or browse next to it.
                    ofd.InitialDirectory = System.IO.Path.GetDirectoryName(DocFil)
                    ofd.FileName = DocFil

                    If ofd.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                        ' Passing a non-empty file name makes ExtUpdSub both reload the text and
                        ' store this path in the xdata.
                        ExtUpdSub(ObjId, ofd.FileName)

                    End If

                End Using

            End If

        End If

    End Sub
    ''' <summary>
    ''' Creates a link for an existing MTEXT. It exports the entity's current text to a chosen .txt
    ''' file, attaches that path as xdata, then reloads from the file so the entity and the file
    ''' start out matching. Cancelling the save dialog leaves the entity unlinked.
    ''' </summary>
    Public Sub ExtLink()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim ObjId As Long = 0
        Dim strPmt As String = "DS> Select MTEXT Object: "
        Dim strErr As String = ""
        Dim ptDum As New GenTypeDef.PointXYZ
        Dim strObjTyp As String = "MTEXT"

        If AcdApp.PmtGetObject(strPmt, ObjId, ptDum, strObjTyp, strErr) Then

            Dim Mtx As New GenTypeDef.DsMtextX

            GenOther.MtextGetX(ObjId, Mtx)

            ' get mtext string

            Dim ExtStr As String = Mtx.Text

            Using sfl As New System.Windows.Forms.SaveFileDialog

                sfl.Filter = ("Text Files (*.txt)|*.txt")
                sfl.Title = ("Select Text File")

                If sfl.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                    ' WriteAllText replaces any existing content of the chosen file.
                    System.IO.File.WriteAllText(sfl.FileName, ExtStr)

                    ' Group 1001 carries the registered application name and group 1000 the file
                    ' path, which is why readers in this module take the path from Dat(1).
                    Dim Typ(1) As Short, Dat(1) As Object

                    Typ(0) = 1001
                    Dat(0) = ExtApp
                    Typ(1) = 1000
                    Dat(1) = sfl.FileName

                    ' Dat(0) is passed as the application name argument, so the xdata is filed
                    ' under ExtApp.
                    GenOther.ObjXdataAddX(ObjId, Dat(0), Typ, Dat)

                    ' Reloads the text from the file just written and stores the same path again.
                    ExtUpdSub(ObjId, sfl.FileName)

                End If

            End Using

        End If

    End Sub
    ''' <summary>
    ''' Creates a new linked MTEXT from a file. The first point is the insertion point, and the
    ''' second fixes rotation (SupExtMath.AngleMath of the two points) and box width
    ''' (GenMath.DistanceX between them). Text height comes from the TEXTSIZE system variable.
    ''' </summary>
    Public Sub ExtPlace()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim ptRF As New GenTypeDef.PointXYZ
        Dim ptNF As New GenTypeDef.PointXYZ

        If AcdApp.PmtGetPoint("DS> External MTEXT insertion point:", New GenTypeDef.PointXYZ, ptRF, False, False) Then

            ' ORTHOMODE is saved before it is changed so it can be restored after the second
            ' prompt, whether or not that prompt succeeds.
            Dim OrthoSet As Integer = CInt(
                                        Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable(
                                            "ORTHOMODE"))

            ' Ortho is forced on so the second point follows a horizontal or vertical direction
            ' unless the user toggles it off, as the echoed note explains.
            Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("ORTHOMODE", 1)

            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Note: Turn ortho off [F8] to drag rotation.", True)

            If AcdApp.PmtGetPoint("DS> Second point for rotation & width:", ptRF, ptNF, True, False) Then

                Using ofd As New System.Windows.Forms.OpenFileDialog

                    ofd.Filter = "All Supported Formats|*.rtf;*.txt" _
                        & "|Rich Text Format (*.rtf)|*.rtf" _
                        & "|Plain Text Format (*.txt)|*.txt"

                    ofd.Title = "Open Document"
                    ' The dialog starts in the folder returned by SupExtEditor.Prefix for the
                    ' active editor, because the new entity has no link path yet.
                    ofd.InitialDirectory = SupExtEditor.Prefix(SupExtEditor.ActEdt)

                    If ofd.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                        ' read rtf or txt

                        Dim ExtStr As String = IO.File.ReadAllText(ofd.FileName, System.Text.Encoding.Default)

                        Dim Mtx As New GenTypeDef.DsMtextX

                        With Mtx

                            .Text = ExtStr
                            .InsPnt = ptRF
                            .Rotation = SupExtMath.AngleMath(GenTypeDef.XYZ2P3D(ptRF), GenTypeDef.XYZ2P3D(ptNF))
                            .Width = GenMath.DistanceX(ptRF, ptNF, False)
                            ' GetSystemVariable returns an Object, which is converted implicitly
                            ' to the Height type.
                            .Height = Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("TEXTSIZE")

                        End With

                        Dim ObjHnd As Long

                        ' MtextAddX returns the new entity's identifier, which is then the key
                        ' used to attach the link xdata.
                        ObjHnd = GenOther.MtextAddX("Current", Mtx)

                        Dim Typ(1) As Short, Dat(1) As Object

                        Typ(0) = 1001
                        Dat(0) = ExtApp
                        Typ(1) = 1000
                        Dat(1) = ofd.FileName

                        ' Unlike ExtLink, the text is not reloaded afterwards, because it was just
                        ' built from this same file.
                        GenOther.ObjXdataAddX(ObjHnd, Dat(0), Typ, Dat)

                    End If

                End Using

            End If

            ' Restores the user's ORTHOMODE. This runs only when the first point was obtained,
            ' which is the only case in which it was changed.
            Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("ORTHOMODE", OrthoSet)

        End If

    End Sub
    ''' <summary>
    ''' Drops the link from each selected MTEXT by removing its ExtApp xdata; the text stays as it
    ''' was last loaded.
    ''' </summary>
    Public Sub ExtRemove()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        ' Group 0 limits the selection to MTEXT and group 1001 to entities carrying ExtApp xdata,
        ' so unlinked objects are not selected.
        Dim Typ(1) As Short, Dat(1) As String

        Typ(0) = 0
        Dat(0) = "MTEXT"
        Typ(1) = 1001
        Dat(1) = ExtApp

        Dim Sel As List(Of Long) = AcdApp.PmtGetSelection("DS> Select Mtext Objects to Remove Links ...", Typ, Dat)

        If Sel.Count > 0 Then
            ' The progress bar is sized to the selection count, bumped once per entity, then
            ' stopped.
            SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Updating: ", Sel.Count)
            For Each Obj As Long In Sel
                GenOther.ObjXdataRemoveX(Obj, ExtApp)
                SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
            Next
            SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
        End If

    End Sub
    ''' <summary>
    ''' Runs find-and-replace on the stored file paths of the selected linked MTEXT, not on their
    ''' text. The entities are not reloaded here, so their text changes only when ExtUpdSel or
    ''' ExtUpdAll next reads the new paths.
    ''' </summary>
    Public Sub ExtReplace()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim Typ(1) As Short, Dat(1) As String

        Typ(0) = 0
        Dat(0) = "MTEXT"
        Typ(1) = 1001
        Dat(1) = ExtApp

        Dim Sel As List(Of Long) = AcdApp.PmtGetSelection("DS> Select Mtext Objects to Evaluate ...", Typ, Dat)

        If Sel.Count > 0 Then

            Dim OldWrd, NewWrd As String
            OldWrd = ""
            NewWrd = ""

            If AcdApp.PmtGetString("DS> Find String: ", Nothing, OldWrd) Then

                If AcdApp.PmtGetString("DS> Replacement: ", Nothing, NewWrd) Then

                    ' If OldWrd fails GenStrings.IsValid, no entity is changed; NewWrd is not
                    ' checked, so it may be empty.
                    If DotNetSupp.GenStrings.IsValid(OldWrd) Then
                        SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Updating: ", Sel.Count)
                        For Each Obj As Long In Sel
                            Dim Typa() As Short = Nothing
                            Dim Data() As Object = Nothing
                            If GenOther.ObjXdataGetX(Obj, ExtApp, Typa, Data) Then
                                ' String.Replace is case-sensitive and replaces every occurrence:
                                ' a path with rev1 as both folder and file name, given find rev1
                                ' and replacement rev2, gets rev2 in both places.
                                Dim NewStr As String = CStr(Data(1)).Replace(OldWrd, NewWrd)
                                Data(1) = NewStr
                                ' The whole xdata list is written back with Data(0) as the
                                ' application name, keeping the same two-slot layout.
                                GenOther.ObjXdataAddX(Obj, Data(0), Typa, Data)
                            End If
                            SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
                        Next
                        SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
                    End If

                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Refreshes every linked MTEXT found without prompting, reloading each from its stored path.
    ''' Unlike ExtUpdSel, it reports no failures, shows no progress and does not reset the command
    ''' help.
    ''' </summary>
    Public Sub ExtUpdAll()

        Dim Typ(1) As Short, Dat(1) As String

        Typ(0) = 0
        Dat(0) = "MTEXT"
        Typ(1) = 1001
        Dat(1) = ExtApp

        Dim Sel As List(Of Long) = AcdApp.GetSelectSetX(Typ, Dat, "", Nothing)

        If Sel.Count > 0 Then

            ' An empty file name keeps ExtUpdSub on the stored path and leaves the xdata
            ' unchanged.
            For Each Obj As Long In Sel

                ' update

                ExtUpdSub(Obj, "")

            Next

        End If

    End Sub
    ''' <summary>
    ''' Does the same refresh as ExtUpdAll but on a user selection, with a progress bar. It echoes
    ''' the numeric identifier of each entity that ExtUpdSub could not update.
    ''' </summary>
    Public Sub ExtUpdSel()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim Typ(1) As Short, Dat(1) As String

        Typ(0) = 0
        Dat(0) = "MTEXT"
        Typ(1) = 1001
        Dat(1) = ExtApp

        Dim Sel As List(Of Long) = AcdApp.PmtGetSelection("DS> Select MTEXT Objects to update ...", Typ, Dat)

        If Sel.Count > 0 Then

            SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Updating: ", Sel.Count)

            For Each Obj As Long In Sel

                ' update

                If Not ExtUpdSub(Obj, "") Then
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Error [" & Obj.ToString & "] Failed To Update.", True)
                End If

                SupExtEditor.ProgressBump(SupExtEditor.ActEdt)

            Next

            SupExtEditor.ProgressStop(SupExtEditor.ActEdt)

        End If

    End Sub

    '===============================================================================================
    ' MTEXT Subs
    '===============================================================================================

    Private Function ExtUpdSub(ObjHnd As Long, Optional NewFil As String = "") As Boolean

        ' Reloads one linked MTEXT from its file and returns True only when the text was written.
        ' The path is NewFil when that passes GenStrings.IsValid and the stored xdata path
        ' otherwise: ExtChange passes the dialog's file, while ExtUpdSel passes "" so the stored
        ' path is used. It returns False without changing the entity when there is no ExtApp
        ' xdata, the file does not exist, or its content fails IsValid.
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim ObjModd As Boolean = False

        Dim Mtx As New GenTypeDef.DsMtextX
        ' The current MTEXT values are loaded first, so the MtextUpdateX call below writes them
        ' back with only Text replaced.
        GenOther.MtextGetX(ObjHnd, Mtx)

        Dim Typ() As Short = Nothing
        Dim Dat() As Object = Nothing

        If GenOther.ObjXdataGetX(ObjHnd, ExtApp, Typ, Dat) Then

            ' get mtext string

            Dim Axr As String = IIf(DotNetSupp.GenStrings.IsValid(NewFil), NewFil, Dat(1))

            ' IIf evaluates both branches, so Dat(1) is read even when NewFil is chosen; Axr is
            ' the path that is checked and read.
            If IO.File.Exists(Axr) Then

                ' Uses the same default-encoding read as ExtPlace, so linked text decodes the same
                ' way when it is created and when it is refreshed.
                Dim ExtStr As String = IO.File.ReadAllText(Axr, System.Text.Encoding.Default)

                If DotNetSupp.GenStrings.IsValid(ExtStr) Then

                    Mtx.Text = ExtStr

                    GenOther.MtextUpdateX(ObjHnd, Mtx, True)

                    ' Only a caller-supplied file is written back to the xdata, so a refresh from
                    ' the stored path never rewrites it.
                    If DotNetSupp.GenStrings.IsValid(NewFil) Then
                        Dat(1) = Axr
                        GenOther.ObjXdataAddX(ObjHnd, Dat(0), Typ, Dat)
                    End If

                    ' Set only after the update, so callers get True just for entities whose text
                    ' was replaced.
                    ObjModd = True

                End If

            End If

        End If

        Return ObjModd

    End Function

    '===============================================================================================
    ' MTEXT Multi-Format
    '===============================================================================================

    Public Sub MultiFormat()

        ' Applies one character format to the whole content of every selected MTEXT through the
        ' in-place TextEditor. SelectAll covers all characters, and Close with ExitSave writes the
        ' edit back into the entity opened for write. The method keyword and the second answer are
        ' stored under the AnnMtxMul registry key as defaults for the next run. Each branch
        ' commits its own transaction after looping over the selection.
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        ' Group code 0 (DxfCode.Start) restricts the selection to MTEXT entities.
        Dim tvl As New List(Of TypedValue)()
        tvl.Add(New TypedValue(CInt(DxfCode.Start), "MTEXT")) 'MText vice MLINE,LINE,LWPOLYLINE,ARC,CIRCLE

        SupExtEditor.ActEdt.WriteMessage("" & vbLf & "DS> Select Mtext Objects ...")
        Dim sf As New SelectionFilter(tvl.ToArray())
        Dim psr As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(sf)

        If psr.Status <> PromptStatus.OK Then
            Return
        End If

        ' Then prepare our first keyword prompt, #1
        Dim pko1 As New PromptKeywordOptions("" & vbCrLf & "DS> Method")

        pko1.Keywords.Add("Apply")
        pko1.Keywords.Add("Case")
        pko1.Keywords.Add("Oblique")
        pko1.Keywords.Add("Remove")
        pko1.Keywords.Add("Strip")
        pko1.Keywords.Add("Width")
        ' The last chosen method is read back from the registry, with Strip as the first-run
        ' default.
        pko1.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AnnMtxMul", "PriOpt", "Strip")
        Dim pkr1 As PromptResult = SupExtEditor.ActEdt.GetKeywords(pko1)

        ' Only OK or Keyword status continues; any other status ends the command before the choice
        ' is saved.
        If Not (pkr1.Status = PromptStatus.OK Or pkr1.Status = PromptStatus.Keyword) Then Return

        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AnnMtxMul", "PriOpt", pkr1.StringResult)

        ' Pulls out keyword #1
        Dim pkrKeyWd1 As String = pkr1.StringResult

        ' We'll then kick off our logic for keyword #2
        Select Case pkrKeyWd1

            Case "Apply", "Remove"

                Dim pko2 As New PromptKeywordOptions("" & vbCrLf & "DS> Property")
                pko2.Keywords.Add("Bold")
                pko2.Keywords.Add("Italic")
                pko2.Keywords.Add("Strikethru")
                pko2.Keywords.Add("Underline")
                pko2.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AnnMtxMul", "SecOpt", "Bold")
                Dim pkr2 As PromptResult = SupExtEditor.ActEdt.GetKeywords(pko2)

                If Not (pkr2.Status = PromptStatus.OK Or pkr2.Status = PromptStatus.Keyword) Then Return

                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AnnMtxMul", "SecOpt", pkr2.StringResult)

                ' Apply maps to the string True and Remove to False; GenStrings.ToBoolean turns
                ' that string back into the flag set on the selection.
                Dim Flg As String = IIf(pkr1.StringResult = "Apply", "True", "False")

                Using Tr = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                    ' Each entity is opened for write with forceOpenOnLockedLayer set to True, so
                    ' MTEXT on locked layers is changed too; erased entities are not opened.
                    For Each objId As ObjectId In psr.Value.GetObjectIds()

                        ' Let's create a commandline text editor
                        Dim ed As TextEditor = TextEditor.CreateTextEditor(
                                                DirectCast(objId.GetObject(OpenMode.ForWrite, False, True), MText))

                        ' Any entity for which CreateTextEditor returns Nothing is skipped.
                        If ed IsNot Nothing Then
                            ed.SelectAll()
                            Select Case pkr2.StringResult
                                Case "Bold"
                                    ed.Selection.Bold = DotNetSupp.GenStrings.ToBoolean(Flg)
                                Case "Italic"
                                    ed.Selection.Italic = DotNetSupp.GenStrings.ToBoolean(Flg)
                                Case "Underline"
                                    ed.Selection.Underline = DotNetSupp.GenStrings.ToBoolean(Flg)
                                Case "Strikethru"
                                    ed.Selection.Strikethrough = DotNetSupp.GenStrings.ToBoolean(Flg)
                            End Select

                            ' ExitSave puts the editor's changes into the MText, and the
                            ' transaction commit after the loop makes them permanent.
                            ed.Close(TextEditor.ExitStatus.ExitSave)

                        End If

                    Next

                    Tr.Commit()

                End Using

            Case "Case"

                Dim pko2 As New PromptKeywordOptions("" & vbCrLf & "DS> Property")
                pko2.Keywords.Add("Upper")
                pko2.Keywords.Add("Lower")
                pko2.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AnnMtxMul", "CasOpt", "Upper")
                Dim pkr2 As PromptResult = SupExtEditor.ActEdt.GetKeywords(pko2)

                If Not (pkr2.Status = PromptStatus.OK Or pkr2.Status = PromptStatus.Keyword) Then Return

                ' The case choice is stored under CasOpt, separate from SecOpt, so Apply/Remove
                ' and Case each keep their own default.
                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AnnMtxMul", "CasOpt", pkr2.StringResult)

                Using Tr = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                    For Each objId As ObjectId In psr.Value.GetObjectIds()

                        ' Let's create a commandline text editor
                        Dim ed As TextEditor = TextEditor.CreateTextEditor(
                                                DirectCast(objId.GetObject(OpenMode.ForWrite, False, True), MText))

                        If ed IsNot Nothing Then
                            ed.SelectAll()
                            Select Case pkr2.StringResult
                                Case "Upper"
                                    ed.Selection.ChangeToUppercase()
                                Case "Lower"
                                    ed.Selection.ChangeToLowercase()

                            End Select

                            ed.Close(TextEditor.ExitStatus.ExitSave)

                        End If

                    Next

                    Tr.Commit()

                End Using

            Case "Oblique"

                ' The prompt refuses zero and negative angles. The value is stored under OblAng,
                ' with 10 as the first-run default.
                Dim pko2 As New PromptDoubleOptions("" & vbCrLf & "DS> Oblique Angle")
                pko2.AllowZero = False
                pko2.AllowNegative = False
                pko2.AllowNone = True
                pko2.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AnnMtxMul", "OblAng", 10.00)

                Dim pkr2 As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pko2)

                ' Only OK continues; the answer is saved before any entity is changed.
                If Not pkr2.Status = PromptStatus.OK Then Return

                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AnnMtxMul", "OblAng", pkr2.Value)

                Using Tr = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                    For Each objId As ObjectId In psr.Value.GetObjectIds()

                        ' Let's create a commandline text editor
                        Dim ed As TextEditor = TextEditor.CreateTextEditor(
                                                DirectCast(objId.GetObject(OpenMode.ForWrite, False, True), MText))

                        If ed IsNot Nothing Then
                            ed.SelectAll()
                            ed.Selection.ObliqueAngle = pkr2.Value
                            ed.Close(TextEditor.ExitStatus.ExitSave)
                        End If

                    Next

                    Tr.Commit()

                End Using

            ' Strip needs no second prompt; RemoveAllFormatting clears inline formatting across
            ' all the selected characters.
            Case "Strip"

                Using Tr = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                    For Each objId As ObjectId In psr.Value.GetObjectIds()

                        ' Let's create a commandline text editor
                        Dim ed As TextEditor = TextEditor.CreateTextEditor(
                                                DirectCast(objId.GetObject(OpenMode.ForWrite, False, True), MText))

                        If ed IsNot Nothing Then
                            ed.SelectAll()
                            ed.Selection.RemoveAllFormatting()
                            ed.Close(TextEditor.ExitStatus.ExitSave)
                        End If

                    Next

                    Tr.Commit()

                End Using

            Case "Width"

                ' WidthScale is a per-character width factor, with 1 as the first-run default.
                ' Modify's Width option instead sets the MTEXT box width.
                Dim pko2 As New PromptDoubleOptions("" & vbCrLf & "DS> Width Scale")
                pko2.AllowZero = False
                pko2.AllowNegative = False
                pko2.AllowNone = True
                pko2.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AnnMtxMul", "WidFac", 1.00)

                Dim pkr2 As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pko2)

                If Not pkr2.Status = PromptStatus.OK Then Return

                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AnnMtxMul", "WidFac", pkr2.Value)

                Using Tr = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                    For Each objId As ObjectId In psr.Value.GetObjectIds()

                        ' Let's create a commandline text editor
                        Dim ed As TextEditor = TextEditor.CreateTextEditor(
                                                DirectCast(objId.GetObject(OpenMode.ForWrite, False, True), MText))

                        If ed IsNot Nothing Then
                            ed.SelectAll()
                            ed.Selection.WidthScale = pkr2.Value
                            ed.Close(TextEditor.ExitStatus.ExitSave)
                        End If

                    Next

                    Tr.Commit()

                End Using

        End Select

    End Sub

    '===============================================================================================
    ' MTEXT Join Lines
    '===============================================================================================

    Public Sub JoinLines()

        ' Merges other TEXT or MTEXT entities into one base MTEXT. After the separator choice and
        ' the base pick, each further pick appends its text to the base after LinSep and erases
        ' the picked entity. The loop runs until a pick returns a status other than OK, such as
        ' after Enter or Esc. For example, base contents A, separator Space and picks B then C end
        ' as A B C.
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        ' first get source mtext object to join with

        Dim LinSep As String = ""

        Dim optsLn As New PromptKeywordOptions("" & vbCrLf & "DS> Separate by:")
        optsLn.Keywords.Add("1-Return")
        optsLn.Keywords.Add("2-Returns")
        optsLn.Keywords.Add("Nothing")
        optsLn.Keywords.Add("Space")
        optsLn.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "MtxJoiLin", "SepChr", "Space")

        Dim resLn As PromptResult = SupExtEditor.ActEdt.GetKeywords(optsLn)

        ' Only OK continues here; the separator is saved to the registry only after the base pick
        ' succeeds.
        If Not resLn.Status = PromptStatus.OK Then Return

        Dim opts As New PromptEntityOptions("" & vbLf & "DS> Pick Base Mtext Object:")

        Dim tvl As New List(Of TypedValue)()
        tvl.Add(New TypedValue(CInt(DxfCode.Start), "MText")) ' Text'MText vice MLINE,LINE,LWPOLYLINE,ARC,CIRCLE
        opts.SetRejectMessage("" & vbLf & "DS> Object must be MText.")
        ' AddAllowedClass with exact match True accepts only MText, and the reject message is
        ' shown for any other pick.
        opts.AddAllowedClass(GetType(MText), True)

        Dim ent As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(opts)

        If Not ent.Status = PromptStatus.OK Then Return

        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "MtxJoiLin", "SepChr", resLn.StringResult)

        ' \P is the MTEXT paragraph break code, so 2-Returns leaves an empty paragraph between the
        ' parts. Nothing matches no case and leaves LinSep empty, so A and B join as AB.
        Select Case resLn.StringResult
            Case "1-Return"
                LinSep = "\P"
            Case "2-Returns"
                LinSep = "\P\P"
            Case "Space"
                LinSep = " "
        End Select

        Dim Don As Boolean = False

        While Not Don
            ' Now jump into a loop asking the user to select
            ' single objects
            Dim opts2 As New PromptEntityOptions("" & vbLf & "DS> Pick Text/Mtext Object to Add::")
            Dim tvl2 As New List(Of TypedValue)()
            tvl2.Add(New TypedValue(CInt(DxfCode.Start), "Text,MText"))
            Dim ent2 As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(opts2)
            ' Any status other than OK sets Don and ends the loop.
            If ent2.Status = PromptStatus.OK Then
                ' We need to check whether the target Mtext object is the same as the selected Mtext object by comparing ObjectIds
                If Not ent2.ObjectId.Equals(ent.ObjectId) Then
                    ' If the object is not the same as the target; modify as usual.
                    Using Tr As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()
                        Dim EdBas As String = ""
                        ' The source is opened for write because a successful merge erases it.
                        Dim e2 As Entity = DirectCast(ent2.ObjectId.GetObject(OpenMode.ForWrite), Entity)
                        If TypeOf e2 Is MText Then
                            ' MText Contents keeps its inline formatting codes, so they carry into
                            ' the base; DBText supplies its TextString.
                            EdBas = DirectCast(e2, MText).Contents
                        ElseIf TypeOf e2 Is DBText Then
                            EdBas = DirectCast(e2, DBText).TextString
                        End If

                        ' When the source text fails IsValid, nothing is appended and the source
                        ' is kept, though the transaction still commits.
                        If DotNetSupp.GenStrings.IsValid(EdBas) Then
                            ' The base is opened in each pick's own transaction, so every merge is
                            ' committed separately and earlier merges remain after a later Esc.
                            Dim MtxTrg As MText = DirectCast(ent.ObjectId.GetObject(OpenMode.ForWrite), MText)

                            MtxTrg.Contents = MtxTrg.Contents & LinSep & EdBas
                            e2.Erase()
                        End If

                        Tr.Commit()
                    End Using
                Else
                    ' Picking the base itself is refused with a message, and the loop prompts
                    ' again.
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Cannnot Use Base Mtext Object !!!", True)
                End If
            Else
                Don = True
            End If
        End While

    End Sub

    '===============================================================================================
    ' MTEXT Modifications
    '===============================================================================================

    Public Sub Modify()

        ' Changes one property of every selected MTEXT per run: attachment, blank-paragraph
        ' cleanup, height, contents from the clipboard, rotation, scale or box width. The option
        ' and its value are stored under the AnnMtxMod registry key as defaults for the next run.
        ' Each branch makes all its changes in one transaction committed after the last entity.
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        Dim tvl As New List(Of TypedValue)()
        tvl.Add(New TypedValue(CInt(DxfCode.Start), "MTEXT")) 'MText vice MLINE,LINE,LWPOLYLINE,ARC,CIRCLE

        SupExtEditor.ActEdt.WriteMessage("" & vbLf & "DS> Select Mtext Objects ...")
        Dim sf As New SelectionFilter(tvl.ToArray())
        Dim psr As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(sf)

        If psr.Status <> PromptStatus.OK Then
            Return
        End If

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

        ' Then prepare our first keyword prompt, #1
        Dim pko1 As New PromptKeywordOptions("" & vbCrLf & "DS> Option")

        pko1.Keywords.Add("Align")
        pko1.Keywords.Add("Blank")
        pko1.Keywords.Add("Height")
        pko1.Keywords.Add("Paste")
        pko1.Keywords.Add("Scale")
        pko1.Keywords.Add("Rotate")
        pko1.Keywords.Add("Width")
        pko1.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AnnMtxMod", "PriOpt", "Scale")
        Dim pkr1 As PromptResult = SupExtEditor.ActEdt.GetKeywords(pko1)

        If Not (pkr1.Status = PromptStatus.OK Or pkr1.Status = PromptStatus.Keyword) Then Return

        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AnnMtxMod", "PriOpt", pkr1.StringResult)

        ' Pulls out keyword #1
        Dim pkrKeyWd1 As String = pkr1.StringResult

        ' We'll then kick off our logic for keyword #2
        Select Case pkrKeyWd1

            Case "Align"

                Dim pko2 As New PromptKeywordOptions("" & vbCrLf & "DS> Option")
                pko2.Keywords.Add("TopLeft")
                pko2.Keywords.Add("TopCenter")
                pko2.Keywords.Add("TopRight")
                pko2.Keywords.Add("MidLeft")
                pko2.Keywords.Add("MidCenter")
                pko2.Keywords.Add("MidRight")
                pko2.Keywords.Add("BotLeft")
                pko2.Keywords.Add("BotCenter")
                pko2.Keywords.Add("BotRight")
                pko2.Keywords.Default = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AnnMtxMod", "AliOpt", "TopLeft")
                Dim pkr2 As PromptResult = SupExtEditor.ActEdt.GetKeywords(pko2)

                ' This second prompt continues only on OK status.
                If pkr2.Status <> PromptStatus.OK Then Return

                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AnnMtxMod", "AliOpt", pkr2.StringResult)

                Using Tr = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                    For Each objId As ObjectId In psr.Value.GetObjectIds()

                        Dim ed As MText = DirectCast(
                                                         objId.GetObject(OpenMode.ForWrite, False, True), MText)

                        ' Each short keyword maps one-to-one onto an AttachmentPoint member; any
                        ' other value leaves Attachment unchanged.
                        Select Case pkr2.StringResult
                            Case "TopLeft"
                                ed.Attachment = AttachmentPoint.TopLeft
                            Case "TopCenter"
                                ed.Attachment = AttachmentPoint.TopCenter
                            Case "TopRight"
                                ed.Attachment = AttachmentPoint.TopRight
                            Case "MidLeft"
                                ed.Attachment = AttachmentPoint.MiddleLeft
                            Case "MidCenter"
                                ed.Attachment = AttachmentPoint.MiddleCenter
                            Case "MidRight"
                                ed.Attachment = AttachmentPoint.MiddleRight
                            Case "BotLeft"
                                ed.Attachment = AttachmentPoint.BottomLeft
                            Case "BotCenter"
                                ed.Attachment = AttachmentPoint.BottomCenter
                            Case "BotRight"
                                ed.Attachment = AttachmentPoint.BottomRight

                        End Select

                    Next

                    Tr.Commit()

                End Using

            Case "Blank"

                Using Tr = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                    For Each objId As ObjectId In psr.Value.GetObjectIds()

                        Dim ed As MText = DirectCast(
                                                       objId.GetObject(OpenMode.ForWrite, False, True), MText)

                        ' Repeats until no double break remains, because one Replace pass can
                        ' leave pairs behind: \P\P\P becomes \P\P on the first pass and \P on the
                        ' second. Every run of empty paragraphs therefore collapses to a single
                        ' break.
                        While ed.Contents.Contains("\P\P")
                            ed.Contents = ed.Contents.Replace("\P\P", "\P")
                        End While


                    Next

                    Tr.Commit()

                End Using

            Case "Height"

                Dim pko2 As New PromptDoubleOptions("" & vbCrLf & "DS> Text Height")
                pko2.AllowZero = False
                pko2.AllowNegative = False
                pko2.AllowNone = True
                ' With no saved height, the default is the active editor's SupExtEditor.TextSize.
                pko2.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AnnMtxMod", "TxtHgt",
                                                                        SupExtEditor.TextSize(SupExtEditor.ActEdt))
                Dim pkr2 As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pko2)

                If Not pkr2.Status = PromptStatus.OK Then Return

                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AnnMtxMod", "TxtHgt", pkr2.Value)

                Using Tr = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                    For Each objId As ObjectId In psr.Value.GetObjectIds()

                        ' Only TextHeight is assigned, so box width and location are left as they
                        ' were.
                        DirectCast(
                                                       objId.GetObject(OpenMode.ForWrite, False, True), MText).TextHeight = pkr2.Value
                    Next

                    Tr.Commit()

                End Using

            Case "Paste"

                ' Each selected MTEXT gets the same clipboard text, replacing its whole contents.
                ' When the clipboard holds no text, no entity is opened.
                If System.Windows.Forms.Clipboard.ContainsText Then
                    Dim ClpStr As String = System.Windows.Forms.Clipboard.GetText()
                    Using Tr = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()
                        For Each objId As ObjectId In psr.Value.GetObjectIds()
                            Dim MtxObj As MText = DirectCast(objId.GetObject(OpenMode.ForWrite, False, True), MText)
                            MtxObj.Contents = ClpStr
                        Next
                        Tr.Commit()
                    End Using
                Else
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Clipboard does not appear to contain text!", True)
                End If

            Case "Rotate"

                Dim pko2 As New PromptDoubleOptions("" & vbCrLf & "DS> Rotation Angle")
                pko2.AllowZero = False
                pko2.AllowNegative = False
                pko2.AllowNone = True
                pko2.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AnnMtxMod", "RotAng", 90.00)

                Dim pkr2 As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pko2)

                If Not pkr2.Status = PromptStatus.OK Then Return

                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AnnMtxMod", "RotAng", pkr2.Value)

                Using Tr = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                    For Each objId As ObjectId In psr.Value.GetObjectIds()

                        Dim ObjMT As MText = DirectCast(
                                                        objId.GetObject(OpenMode.ForWrite, False, True), MText)

                        ' The angle is entered in degrees and applied about the Z axis through
                        ' each entity's own Location. For example, 90 converts to about 1.5708
                        ' radians and turns each text a quarter turn counterclockwise in place.
                        ObjMT.TransformBy(Autodesk.AutoCAD.Geometry.Matrix3d.Rotation(
                                            DotNetSupp.GenDouble.ToRadians(pkr2.Value),
                                            New Autodesk.AutoCAD.Geometry.Vector3d(0, 0, 1), ObjMT.Location))

                    Next

                    Tr.Commit()

                End Using

            Case "Scale"

                Dim pko2 As New PromptDoubleOptions("" & vbCrLf & "DS> Scale Factor")
                pko2.AllowZero = False
                pko2.AllowNegative = False
                pko2.AllowNone = True
                pko2.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AnnMtxMod", "SclFac", 1.00)

                Dim pkr2 As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(pko2)

                If Not pkr2.Status = PromptStatus.OK Then Return

                ' A factor of exactly 1 changes nothing, so it is reported and not saved to the
                ' registry.
                If Not pkr2.Value.Equals(1) Then

                    DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AnnMtxMod", "SclFac", pkr2.Value)

                    Using Tr = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                        For Each objId As ObjectId In psr.Value.GetObjectIds()

                            Dim ObjMT As MText = DirectCast(
                                                       objId.GetObject(OpenMode.ForWrite, False, True), MText)

                            ' Scaling about each Location keeps the insertion point fixed, so a
                            ' factor of 2 doubles text height and box width.
                            ObjMT.TransformBy(Autodesk.AutoCAD.Geometry.Matrix3d.Scaling(pkr2.Value, ObjMT.Location))

                        Next

                        Tr.Commit()

                    End Using

                Else

                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Nothing To Do !!!", True)

                End If

            Case "Width"

                ' GetDistance accepts a typed width or one shown with two points; the value
                ' becomes the MTEXT box width, not a character width factor.
                Dim pko2 As New PromptDistanceOptions("" & vbCrLf & "DS> New Width:")
                pko2.AllowZero = False
                pko2.AllowNegative = False
                pko2.AllowNone = True
                pko2.DefaultValue = DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", "AnnMtxMod", "DefWid", 10.00)

                Dim pkr2 As PromptDoubleResult = SupExtEditor.ActEdt.GetDistance(pko2)

                If Not pkr2.Status = PromptStatus.OK Then Return

                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AnnMtxMod", "DefWid", pkr2.Value)

                Using Tr = SupExtDatabase.ActDbs().TransactionManager.StartTransaction()

                    For Each objId As ObjectId In psr.Value.GetObjectIds()

                        DirectCast(
                                                       objId.GetObject(OpenMode.ForWrite), MText) _
                                                           .Width = pkr2.Value

                    Next

                    Tr.Commit()

                End Using

        End Select


    End Sub

End Module
