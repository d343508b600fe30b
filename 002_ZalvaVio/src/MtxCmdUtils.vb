' Links MTEXT entities to external text or rich-text files, and batch-edits MTEXT contents,
' formatting and geometry. A link is xdata under the application name ExtApp: item 0 holds the
' application name and item 1 holds the file path. ExtLink and ExtPlace create that xdata.
' ExtChange, ExtReplace and ExtRemove repoint, rewrite or drop it. ExtChange, ExtLink, ExtUpdAll
' and ExtUpdSel reload entity text through the private ExtUpdSub, which reads the path from item
' 1. MultiFormat, JoinLines and Modify open MText objects directly in database transactions and
' save their last chosen options in the registry under "ZalvaVio", each in its own section.
Imports System.Windows.Forms
Imports DotNetSupp.GenRegistry
Imports ZalvaVio.SupExInterface

''' <summary>
''' Commands for multiline text objects. Each command uses the editor ActEdt and the database ActDbs
''' and remembers its last options under the "ZalvaVio" registry key.
''' </summary>
Public Module MtxCmdUtils

    ''' <summary>
    ''' Registered xdata application name. It is also the group 1001 value in the selection filters
    ''' of ExtRemove, ExtReplace, ExtUpdAll and ExtUpdSel, so those commands only see MTEXT that
    ''' already carries a link. Changing it would hide every link already stored in drawings.
    ''' </summary>
    Private Const ExtApp As String = "DSTP_EXTMTXT"

    ''' <summary>
    ''' Repoints a linked MTEXT to another file. Nothing happens for an object without ExtApp xdata,
    ''' and no message is shown. The dialog opens on the stored file, and a confirmed choice goes to
    ''' ExtUpdSub as the new file, so text and path change together.
    ''' </summary>
    Public Sub ExtChange()

        Const NamOsm As String = "DS> Select MTEXT Object: "

        SetCommandHelp(ActEdt, "")

        Dim ptIns As PointXYZ
        Dim iSelHit As Long
        ' Cancelling the pick or picking nothing valid ends the command before any data is read.
        If Not PmtGetObject(NamOsm, iSelHit, ptIns, "MTEXT", "") Then Exit Sub
        Dim filNam As String = ""
        Dim udMtxt As DsMtextX
        MtextGetX(iSelHit, udMtxt)
        Dim udTyp() As Short = Nothing
        Dim udVal() As Object = Nothing
        If ObjXdataGetX(iSelHit, ExtApp, udTyp, udVal) Then
            ' Index 1 is the path, because ExtLink and ExtPlace store the application name at
            ' index 0 and the path at index 1.
            filNam = udVal(1)
            Using ofdRtf As New OpenFileDialog
                With ofdRtf
                    .Filter = "All Supported Formats|*.rtf;*.txt|" _
                               & "Rich Text Format (*.rtf)|*.rtf|" & "Plain Text Format (*.txt)|*.txt"
                    .Title = "Select Document"
                    ' Starts the dialog in the folder of the currently linked file, with that file
                    ' preselected on the next line.
                    .InitialDirectory = IO.Path.GetDirectoryName(filNam)
                    .FileName = filNam
                    If .ShowDialog() = DialogResult.OK Then
                        ' ExtUpdSub rewrites the stored path only after it reads usable text from
                        ' the new file, so a missing or rejected file leaves the old link and text
                        ' in place. Its result is not checked here.
                        ExtUpdSub(iSelHit, .FileName)
                    End If
                End With
            End Using
        End If


    End Sub

    ''' <summary>
    ''' Exports the picked MTEXT's Text to a UTF-8 .txt file, links the entity to that file, then
    ''' reloads the entity from it through ExtUpdSub. ExtUpdSub rewrites the xdata path and the text
    ''' from the file just written.
    ''' </summary>
    Public Sub ExtLink()

        Const NamOsm As String = "DS> Select MTEXT Object: "

        SetCommandHelp(ActEdt, "")

        Dim ptIns As PointXYZ
        Dim iSelHit As Long
        If Not PmtGetObject(NamOsm, iSelHit, ptIns, "MTEXT", "") Then Exit Sub
        Dim udMtxt As DsMtextX
        MtextGetX(iSelHit, udMtxt)
        ' Text comes from MtextGetX's DsMtextX, so the exported content is whatever that wrapper
        ' exposes as Text.
        Dim txtVal As String = udMtxt.Text

        Using sfdRtf As New SaveFileDialog
            With sfdRtf
                .Filter = "Text Files (*.txt)|*.txt"
                .Title = "Select Text File"
                If .ShowDialog() = DialogResult.OK Then
                    ' WriteAllText creates the file or overwrites an existing one without asking
                    ' beyond the dialog's own prompt.
                    IO.File.WriteAllText(.FileName, txtVal, System.Text.Encoding.UTF8)
                    ' Two-item xdata: group 1001 carries the application name and group 1000
                    ' carries the file path, the layout every other Ext command reads back.
                    Dim udTyp(1) As Short : Dim udVal(1) As Object
                    udTyp(0) = 1001 : udVal(0) = ExtApp
                    udTyp(1) = 1000 : udVal(1) = .FileName
                    ' The application name is passed separately as udVal(0) and also stays inside
                    ' the arrays as item 0.
                    ObjXdataAddX(iSelHit, udVal(0), udTyp, udVal)
                    ExtUpdSub(iSelHit, .FileName)
                End If
            End With
        End Using

    End Sub

    ''' <summary>
    ''' Creates a new linked MTEXT from a file. The insertion point and a second point set the
    ''' rotation (AngleMath of the two points) and the width (DistanceX between them). Height comes
    ''' from the TEXTSIZE system variable. ORTHOMODE is forced on for the second pick and restored
    ''' afterwards.
    ''' </summary>
    Public Sub ExtPlace()

        SetCommandHelp(ActEdt, "")

        Dim ptIns, ptRot As PointXYZ
        If Not PmtGetPoint("DS> External MTEXT insertion point:", Nothing, ptIns, False, False) Then Exit Sub
        ' The current ORTHOMODE value is kept so the SkpAll label can put it back whichever way
        ' the command ends after this point.
        Dim intMod As Integer = CInt(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("ORTHOMODE"))
        Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("ORTHOMODE", 1)   'Turn ortho on.
        EchoString(ActEdt, "DS> Note: Turn ortho off [F8] to drag rotation.", True)
        ' Cancelling the second point jumps straight to the restore at SkpAll; no dialog is shown
        ' and nothing is created.
        If Not PmtGetPoint("DS> Second point for rotation & width:", ptIns, ptRot, True, False) Then GoTo SkpAll
        Using ofdRtf As New OpenFileDialog
            With ofdRtf
                .Filter = "All Supported Formats|*.rtf;*.txt|" _
                         & "Rich Text Format (*.rtf)|*.rtf|" & "Plain Text Format (*.txt)|*.txt"
                .Title = "Open Document"
                ' Prefix(ActEdt) supplies the folder the open dialog starts in.
                .InitialDirectory = Prefix(ActEdt)
                If .ShowDialog() = DialogResult.OK Then
                    ' The whole file is read as one string with the system default encoding and
                    ' used unchanged as the MTEXT text.
                    Dim txtVal As String = IO.File.ReadAllText(.FileName, System.Text.Encoding.Default)
                    Dim udMtxt As New DsMtextX
                    udMtxt.Text = txtVal
                    udMtxt.InsPnt = ptIns
                    ' AngleMath takes the points converted by XYZ2P3D, while DistanceX takes the
                    ' raw PointXYZ values.
                    udMtxt.Rotation = AngleMath(XYZ2P3D(ptIns), XYZ2P3D(ptRot))
                    udMtxt.Width = DistanceX(ptIns, ptRot, False)
                    udMtxt.Height = CDbl(Autodesk.AutoCAD.ApplicationServices.Core.Application.GetSystemVariable("TEXTSIZE"))
                    'Add The Mtext
                    Dim apId As Long = MtextAddX("Current", udMtxt)
                    'assign xdata to mtext
                    Dim udTyp(1) As Short : Dim udVal(1) As Object
                    ' Same two-item layout as ExtLink, so ExtUpdSub, ExtChange and ExtReplace can
                    ' read the path at index 1 of the new entity.
                    udTyp(0) = 1001 : udVal(0) = ExtApp
                    udTyp(1) = 1000 : udVal(1) = .FileName
                    ' apId is the identifier returned by MtextAddX for the entity just added on
                    ' the "Current" target, so the xdata lands on the new MTEXT.
                    ObjXdataAddX(apId, udVal(0), udTyp, udVal)
                End If
            End With
        End Using
' Reached both after a cancelled second point and after normal completion; only the ORTHOMODE
' restore follows.
SkpAll:
        Autodesk.AutoCAD.ApplicationServices.Core.Application.SetSystemVariable("ORTHOMODE", intMod)     'Reset the system variable.

    End Sub

    ''' <summary>
    ''' Unlinks MTEXT objects by deleting their ExtApp xdata. The current text stays as it is, and
    ''' later update commands no longer select these objects.
    ''' </summary>
    Public Sub ExtRemove()

        SetCommandHelp(ActEdt, "")


        Dim udTyp(1) As Short : Dim udVal(1) As String
        ' Filter pair: group 0 limits picks to MTEXT and group 1001 limits them to objects with
        ' ExtApp xdata.
        udTyp(0) = 0 : udVal(0) = "MTEXT"
        udTyp(1) = 1001 : udVal(1) = ExtApp

        'Choose the objects to remove link
        Dim selHits As List(Of Long)
        selHits = PmtGetSelection("DS> Select Mtext Objects to Remove Links ...", udTyp, udVal)
        ' An empty selection ends the command before the progress meter is started.
        If selHits.Count = 0 Then Exit Sub

        ' The meter is sized to the selection count and bumped once per object, so it finishes
        ' exactly at the last object before ProgressStop.
        ProgressInit(ActEdt, "Updating: ", selHits.Count)
        For Each selHit As Long In selHits
            ObjXdataRemoveX(selHit, ExtApp)
            ProgressBump(ActEdt)
        Next
        ProgressStop(ActEdt)

    End Sub

    ''' <summary>
    ''' Runs find and replace on the stored file paths of linked MTEXT, not on the displayed text.
    ''' For example, with path C:\Old\a.txt, find "Old" and replacement "New", the stored path
    ''' becomes C:\New\a.txt. String.Replace is case-sensitive and replaces every occurrence. Text
    ''' is not reloaded; the next update command reads from the changed path.
    ''' </summary>
    Public Sub ExtReplace()

        SetCommandHelp(ActEdt, "")


        Dim udTyp(1) As Short : Dim udVal(1) As String
        udTyp(0) = 0 : udVal(0) = "MTEXT"
        udTyp(1) = 1001 : udVal(1) = ExtApp

        'Choose the objects to evaluate
        Dim selHits As List(Of Long)
        selHits = PmtGetSelection("DS> Select Mtext Objects to Evaluate ...", udTyp, udVal)
        If selHits.Count = 0 Then Exit Sub

        'Get Find & Replace String
        Dim fndStr As String = "" : Dim repStr As String = ""
        If Not PmtGetString("DS> Find String: ", Nothing, fndStr) Then Exit Sub
        If Not PmtGetString("DS> Replacement: ", Nothing, repStr) Then Exit Sub
        ' Only the find string is checked with IsValid. If an empty replacement comes back,
        ' String.Replace deletes each occurrence of the find string.
        If Not DotNetSupp.GenStrings.IsValid(fndStr) Then Exit Sub

        Dim udTyp1() As Short : Dim udVal1() As Object
        ProgressInit(ActEdt, "Updating: ", selHits.Count)
        For Each selHit As Long In selHits
            ' The arrays are cleared on each pass and are only read when ObjXdataGetX succeeds for
            ' the current object.
            udTyp1 = Nothing : udVal1 = Nothing
            If ObjXdataGetX(selHit, ExtApp, udTyp1, udVal1) Then
                ' Item 1 is the path, per the layout written by ExtLink and ExtPlace.
                Dim filVal As String = CStr(udVal1(1))
                Dim txtVal As String = filVal.Replace(fndStr, repStr)
                udVal1(1) = txtVal
                ' The full array set is written back under the application name at item 0, so item
                ' 0 and any further items are kept.
                ObjXdataAddX(selHit, udVal1(0), udTyp1, udVal1)
            End If
            ProgressBump(ActEdt)
        Next
        ProgressStop(ActEdt)

    End Sub

    ''' <summary>
    ''' Reloads every linked MTEXT that GetSelectSetX returns for the MTEXT plus ExtApp filter, with
    ''' no prompt, no progress meter and no failure report. An empty NewFil makes ExtUpdSub use each
    ''' object's stored path and leave its xdata unchanged.
    ''' </summary>
    Public Sub ExtUpdAll()

        Dim udTyp(1) As Short : Dim udVal(1) As String
        udTyp(0) = 0 : udVal(0) = "MTEXT"
        udTyp(1) = 1001 : udVal(1) = ExtApp

        Dim selSet As List(Of Long) = GetSelectSetX(udTyp, udVal, "", Nothing)
        If selSet.Count = 0 Then Exit Sub

        For Each apId As Long In selSet
            ExtUpdSub(apId, "")
        Next

    End Sub

    ''' <summary>
    ''' Like ExtUpdAll, but the user picks the objects, a progress meter runs, and each object
    ''' ExtUpdSub rejects is reported by its identifier.
    ''' </summary>
    Public Sub ExtUpdSel()

        SetCommandHelp(ActEdt, "")


        Dim udTyp(1) As Short : Dim udVal(1) As String
        udTyp(0) = 0 : udVal(0) = "MTEXT"
        udTyp(1) = 1001 : udVal(1) = ExtApp

        'Choose the objects to update
        Dim selHits As List(Of Long)
        selHits = PmtGetSelection("DS> Select MTEXT Objects to update ...", udTyp, udVal)

        If selHits.Count = 0 Then Exit Sub

        ProgressInit(ActEdt, "Updating: ", selHits.Count)
        For Each selHit As Long In selHits
            ' A False result means no xdata, a missing file, or file text that failed IsValid; the
            ' loop continues with the next object.
            If Not ExtUpdSub(selHit, "") Then
                EchoString(ActEdt, "DS> Error [" & selHit.ToString & "] Failed To Update.", True)
            End If
            ProgressBump(ActEdt)        'Bump to next.
        Next
        ProgressStop(ActEdt)

    End Sub

    ''' <summary>
    ''' Refreshes one linked MTEXT from its file and returns True only after the text is written. It
    ''' returns False, without touching the entity, when the xdata is missing, the file does not
    ''' exist, or the text fails IsValid. A NewFil that passes IsValid replaces the stored path, but
    ''' only after that file's text has been applied. The default empty NewFil keeps the stored
    ''' path.
    ''' </summary>
    Private Function ExtUpdSub(ByVal ObjHnd As Long, Optional ByVal NewFil As String = "") As Boolean

        SetCommandHelp(ActEdt, "")

        Dim bRetVal As Boolean = False
        Dim udMtxt As New DsMtextX
        ' Loads the entity's current properties first, so writing back with MtextUpdateX changes
        ' only Text.
        MtextGetX(ObjHnd, udMtxt)
        'read xdata from mtext
        Dim udTyp() As Short = Nothing
        Dim udVal() As Object = Nothing
        ' The xdata check comes first because udVal(1) is read on the next line.
        If Not ObjXdataGetX(ObjHnd, ExtApp, udTyp, udVal) Then Return (False)
        ' IIf evaluates both branches, so udVal(1) is read even when NewFil wins. For example,
        ' NewFil "" gives FilVal = stored path, and NewFil "D:\b.txt" gives FilVal "D:\b.txt".
        Dim FilVal As String = IIf(DotNetSupp.GenStrings.IsValid(NewFil), NewFil, udVal(1))
        If Not IO.File.Exists(FilVal) Then Return (False)
        ' Read with the system default encoding, the same as ExtPlace.
        Dim txtVal As String = IO.File.ReadAllText(FilVal, System.Text.Encoding.Default)
        If DotNetSupp.GenStrings.IsValid(txtVal) Then
            udMtxt.Text = txtVal
            MtextUpdateX(ObjHnd, udMtxt, True)
            ' The path is persisted only for an explicit new file; a plain refresh leaves the
            ' xdata as it was.
            If DotNetSupp.GenStrings.IsValid(NewFil) Then
                udVal(1) = FilVal
                ObjXdataAddX(ObjHnd, udVal(0), udTyp, udVal)
            End If
            bRetVal = True
        End If
        Return (bRetVal)

    End Function

    ''' <summary>
    ''' Applies one formatting change to the whole text of every selected MTEXT. Apply and Remove
    ''' set bold, italic, underline or strikethrough to True or False. Case converts to upper or
    ''' lower case. Oblique sets the oblique angle, Strip removes all formatting, and Width sets a
    ''' width scale. Each pass opens the objects in one transaction, selects all text with a
    ''' TextEditor, applies the change, saves the editor, then commits once. The last method,
    ''' property and numbers are kept in the AnnMtxMul registry section.
    ''' </summary>
    Public Sub MultiFormat()

        SetCommandHelp(ActEdt, "")

        Dim selLst As New List(Of Autodesk.AutoCAD.DatabaseServices.TypedValue)
        With selLst
            ' DxfCode.Start is the entity-type filter, so GetSelection only accepts MTEXT.
            .Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(Autodesk.AutoCAD.DatabaseServices.DxfCode.Start, "MTEXT"))
        End With
        Const AppSec As String = "AnnMtxMul"
        Const EdtKey As String = "PriOpt"
        Const EdtKey2 As String = "SecOpt"

        Const CasOpt As String = "CasOpt"
        Const OblAng As String = "OblAng"
        Const WidFac As String = "WidFac"

        ActEdt.WriteMessage(vbLf & "DS> Select Mtext Objects ...")
        Dim selTyp As New Autodesk.AutoCAD.EditorInput.SelectionFilter(selLst.ToArray())
        Dim selRes As Autodesk.AutoCAD.EditorInput.PromptSelectionResult = ActEdt.GetSelection(selTyp)
        ' Any non-OK selection result ends the command with nothing changed.
        If selRes.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
            GoTo SkpAll
        End If

        'Get Primary Keyword.
        Dim pKeyOptTop As New Autodesk.AutoCAD.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Method")
        With pKeyOptTop
            .Keywords.Add("Apply")
            .Keywords.Add("Case")
            .Keywords.Add("Oblique")
            .Keywords.Add("Remove")
            .Keywords.Add("Strip")
            .Keywords.Add("Width")
            ' The default method is the last one saved, or "Strip" the first time.
            .Keywords.Default = CStr(RegGetValue("ZalvaVio", AppSec, EdtKey, "Strip"))
        End With
        Dim resKeyOpt As Autodesk.AutoCAD.EditorInput.PromptResult = ActEdt.GetKeywords(pKeyOptTop)
        If resKeyOpt.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
            ' OK continues, and so does status -5005; with -5005 the code goes on using
            ' StringResult as the method. Any other status ends the command.
            If resKeyOpt.Status <> -5005 Then GoTo SkpAll
        End If
        ' The method is saved before the follow-up prompts, so it is remembered even if a later
        ' prompt is cancelled.
        RegPutValue("ZalvaVio", AppSec, EdtKey, resKeyOpt.StringResult)
        Select Case resKeyOpt.StringResult
            Case "Apply", "Remove"
                Dim pKeyOptTop1 As New Autodesk.AutoCAD.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Property")
                With pKeyOptTop1
                    .Keywords.Add("Bold")
                    .Keywords.Add("Italic")
                    .Keywords.Add("Strikethru")
                    .Keywords.Add("Underline")
                    .Keywords.Default = CStr(RegGetValue("ZalvaVio", AppSec, EdtKey2, "Bold"))
                End With
                Dim resKeyOpt1 As Autodesk.AutoCAD.EditorInput.PromptResult = ActEdt.GetKeywords(pKeyOptTop1)
                If resKeyOpt1.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
                    If resKeyOpt1.Status <> -5005 Then GoTo SkpAll
                End If
                RegPutValue("ZalvaVio", AppSec, EdtKey2, resKeyOpt1.StringResult)
                'Apply/Remove formatting.
                Dim flgbit As String = IIf(resKeyOpt.StringResult = "Apply", "True", "False")
                Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                    For Each objId As Autodesk.AutoCAD.DatabaseServices.ObjectId In selRes.Value.GetObjectIds
                        ' GetObject(ForWrite, False, True) skips erased objects and forces objects
                        ' on locked layers open, so locked-layer text is changed too.
                        Dim mText As Autodesk.AutoCAD.DatabaseServices.MText = objId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite, False, True)
                        ' CreateTextEditor can return Nothing, and such objects are skipped
                        ' silently.
                        Dim txtEdt As Autodesk.AutoCAD.DatabaseServices.TextEditor = Autodesk.AutoCAD.DatabaseServices.TextEditor.CreateTextEditor(mText)
                        If Not IsNothing(txtEdt) Then
                            ' SelectAll makes the following property set cover the entire contents
                            ' rather than a caret position.
                            txtEdt.SelectAll()
                            'Execute formatting.
                            Select Case resKeyOpt1.StringResult
                                Case "Bold" : txtEdt.Selection.Bold = DotNetSupp.GenStrings.ToBoolean(flgbit)
                                Case "Italic" : txtEdt.Selection.Italic = DotNetSupp.GenStrings.ToBoolean(flgbit)
                                Case "Underline" : txtEdt.Selection.Underline = DotNetSupp.GenStrings.ToBoolean(flgbit)
                                Case "Strikethru" : txtEdt.Selection.Strikethrough = DotNetSupp.GenStrings.ToBoolean(flgbit)
                            End Select
                            ' ExitSave writes the editor's changes back into the MText; this must
                            ' happen before the transaction commits.
                            txtEdt.Close(Autodesk.AutoCAD.DatabaseServices.TextEditor.ExitStatus.ExitSave)
                        End If
                    Next
                    ' A single commit covers every object; if an exception escapes earlier,
                    ' disposing the uncommitted transaction discards all of the changes.
                    tr.Commit()
                End Using
            Case "Case"
                Dim pKeyOptTop1 As New Autodesk.AutoCAD.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Property")
                With pKeyOptTop1
                    .Keywords.Add("Upper")
                    .Keywords.Add("Lower")
                    ' Case uses its own registry key, CasOpt, so it does not overwrite the
                    ' Bold/Italic choice stored under SecOpt.
                    .Keywords.Default = CStr(RegGetValue("ZalvaVio", AppSec, CasOpt, "Upper"))
                End With
                Dim resKeyOpt1 As Autodesk.AutoCAD.EditorInput.PromptResult = ActEdt.GetKeywords(pKeyOptTop1)
                If resKeyOpt1.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
                    If resKeyOpt1.Status <> -5005 Then GoTo SkpAll
                End If
                RegPutValue("ZalvaVio", AppSec, CasOpt, resKeyOpt1.StringResult)
                'Case Upper/Lower
                Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                    For Each objId As Autodesk.AutoCAD.DatabaseServices.ObjectId In selRes.Value.GetObjectIds
                        Dim mText As Autodesk.AutoCAD.DatabaseServices.MText = objId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite, False, True)
                        Dim txtEdt As Autodesk.AutoCAD.DatabaseServices.TextEditor = Autodesk.AutoCAD.DatabaseServices.TextEditor.CreateTextEditor(mText)
                        If Not IsNothing(txtEdt) Then
                            txtEdt.SelectAll()
                            Select Case resKeyOpt1.StringResult
                                Case "Upper" : txtEdt.Selection.ChangeToUppercase()
                                Case "Lower" : txtEdt.Selection.ChangeToLowercase()
                            End Select
                            txtEdt.Close(Autodesk.AutoCAD.DatabaseServices.TextEditor.ExitStatus.ExitSave)
                        End If
                    Next
                    tr.Commit()
                End Using
            Case "Oblique"
                Dim pdOptSet3 As New Autodesk.AutoCAD.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Oblique Angle")
                With pdOptSet3
                    ' Zero and negative angles are refused at the prompt; any status other than OK
                    ' ends the command.
                    .AllowZero = False : .AllowNegative = False : .AllowNone = True
                    ' The default is the last angle used, or 10.0 the first time.
                    .DefaultValue = CDbl(RegGetValue("ZalvaVio", AppSec, OblAng, 10.0))
                End With
                Dim pdResSet3 As Autodesk.AutoCAD.EditorInput.PromptDoubleResult = ActEdt.GetDouble(pdOptSet3)
                If Not pdResSet3.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then GoTo SkpAll
                ' The value is stored before it is applied, so it becomes the next default even if
                ' the edit fails.
                RegPutValue("ZalvaVio", AppSec, OblAng, pdResSet3.Value)
                'Update oblique angle.
                Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                    For Each objId As Autodesk.AutoCAD.DatabaseServices.ObjectId In selRes.Value.GetObjectIds
                        Dim mText As Autodesk.AutoCAD.DatabaseServices.MText = objId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite, False, True)
                        Dim txtEdt As Autodesk.AutoCAD.DatabaseServices.TextEditor = Autodesk.AutoCAD.DatabaseServices.TextEditor.CreateTextEditor(mText)
                        If Not IsNothing(txtEdt) Then
                            txtEdt.SelectAll()
                            ' The typed number is assigned unchanged; no degree-to-radian
                            ' conversion happens here, unlike Modify's Rotate.
                            txtEdt.Selection.ObliqueAngle = pdResSet3.Value
                            txtEdt.Close(Autodesk.AutoCAD.DatabaseServices.TextEditor.ExitStatus.ExitSave)
                        End If
                    Next
                    tr.Commit()
                End Using
            Case "Strip"
                Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                    For Each objId As Autodesk.AutoCAD.DatabaseServices.ObjectId In selRes.Value.GetObjectIds
                        Dim mText As Autodesk.AutoCAD.DatabaseServices.MText = objId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite, False, True)
                        Dim txtEdt As Autodesk.AutoCAD.DatabaseServices.TextEditor = Autodesk.AutoCAD.DatabaseServices.TextEditor.CreateTextEditor(mText)
                        If Not IsNothing(txtEdt) Then
                            txtEdt.SelectAll()
                            ' RemoveAllFormatting over the full selection leaves plain text with
                            ' the object's base style.
                            txtEdt.Selection.RemoveAllFormatting()
                            txtEdt.Close(Autodesk.AutoCAD.DatabaseServices.TextEditor.ExitStatus.ExitSave)
                        End If
                    Next
                    tr.Commit()
                End Using
            Case "Width"
                Dim pdOptSet3 As New Autodesk.AutoCAD.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Width Scale")
                With pdOptSet3
                    .AllowZero = False : .AllowNegative = False : .AllowNone = True
                    ' The default width scale is the last value used, or 1.0 the first time.
                    .DefaultValue = CDbl(RegGetValue("ZalvaVio", AppSec, WidFac, 1.0))
                End With
                Dim pdResSet3 As Autodesk.AutoCAD.EditorInput.PromptDoubleResult = ActEdt.GetDouble(pdOptSet3)
                If Not pdResSet3.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then GoTo SkpAll
                RegPutValue("ZalvaVio", AppSec, WidFac, pdResSet3.Value)
                'Update Mtext width factor.
                Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                    For Each objId As Autodesk.AutoCAD.DatabaseServices.ObjectId In selRes.Value.GetObjectIds
                        Dim mText As Autodesk.AutoCAD.DatabaseServices.MText = objId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite, False, True)
                        Dim txtEdt As Autodesk.AutoCAD.DatabaseServices.TextEditor = Autodesk.AutoCAD.DatabaseServices.TextEditor.CreateTextEditor(mText)
                        If Not IsNothing(txtEdt) Then
                            txtEdt.SelectAll()
                            ' This sets the width scale inside the text formatting, unlike
                            ' Modify's Width, which changes the MText column width.
                            txtEdt.Selection.WidthScale = pdResSet3.Value
                            txtEdt.Close(Autodesk.AutoCAD.DatabaseServices.TextEditor.ExitStatus.ExitSave)
                        End If
                    Next
                    tr.Commit()
                End Using
        End Select
SkpAll:
    End Sub

    ''' <summary>
    ''' Merges Text and MText objects into one base MText. The user chooses a separator and picks
    ''' the base, then repeatedly picks objects whose text is appended with the separator. Each
    ''' merged object is erased. The loop ends at the first pick that does not return OK. Each merge
    ''' commits in its own transaction, so merges already done survive a later cancel.
    ''' </summary>
    Public Sub JoinLines()

        SetCommandHelp(ActEdt, "")

        'Ask what to join lines.
        Const AppSec As String = "MtxJoiLin"
        Const EdtKey As String = "SepChr"
        Dim pKeyOpt As New Autodesk.AutoCAD.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Separate by:")
        With pKeyOpt
            .Keywords.Add("1-Return")
            .Keywords.Add("2-Returns")
            .Keywords.Add("Nothing")
            .Keywords.Add("Space")
            ' The default separator is the last one used, or "Space".
            .Keywords.Default = CStr(RegGetValue("ZalvaVio", AppSec, EdtKey, "Space"))
        End With
        Dim pKeyRes As Autodesk.AutoCAD.EditorInput.PromptResult = ActEdt.GetKeywords(pKeyOpt)
        ' Unlike MultiFormat and Modify, any non-OK status here, including a bare Enter without a
        ' default, exits.
        If pKeyRes.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then Exit Sub
        'First pick the base mtext entity.
        Dim promptOptions As New Autodesk.AutoCAD.EditorInput.PromptEntityOptions(vbLf & "DS> Pick Base Mtext Object:")
        Dim selLst1 As New List(Of Autodesk.AutoCAD.DatabaseServices.TypedValue)
        With selLst1
            .Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(Autodesk.AutoCAD.DatabaseServices.DxfCode.Start, "MText"))
        End With
        promptOptions.SetRejectMessage(vbLf & "DS> Object must be Mtext.")
        ' Only MText passes this pick; other entities get the reject message and are asked for
        ' again by GetEntity.
        promptOptions.AddAllowedClass(GetType(Autodesk.AutoCAD.DatabaseServices.MText), True)
        Dim promptResult As Autodesk.AutoCAD.EditorInput.PromptEntityResult = ActEdt.GetEntity(promptOptions)
        If Not promptResult.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then GoTo SkpAll
        ' The separator is saved only after a valid base object is picked.
        RegPutValue("ZalvaVio", AppSec, EdtKey, pKeyRes.StringResult)
        Dim sepChr As String = ""
        ' "\P" is the MTEXT paragraph-break code. "Nothing" leaves sepChr empty. For example, base
        ' "A" with added "B" gives "A\PB" for 1-Return, "A\P\PB" for 2-Returns and "AB" for
        ' Nothing.
        Select Case pKeyRes.StringResult
            Case "1-Return" : sepChr = "\P"
            Case "2-Returns" : sepChr = "\P\P"
            Case "Space" : sepChr = " "
        End Select
        Dim addLin As Boolean = False
        While Not addLin
            Dim promptOptions1 As New Autodesk.AutoCAD.EditorInput.PromptEntityOptions(vbLf & "DS> Pick Text/Mtext Object to Add::")
            Dim selLst2 As New List(Of Autodesk.AutoCAD.DatabaseServices.TypedValue)
            With selLst2
                .Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(Autodesk.AutoCAD.DatabaseServices.DxfCode.Start, "Text,MText"))
            End With
            ' This pick has no class filter, so any entity can be returned; only MText and DBText
            ' give text below.
            Dim promptResult1 As Autodesk.AutoCAD.EditorInput.PromptEntityResult = ActEdt.GetEntity(promptOptions1)
            If promptResult1.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
                ' Appending the base to itself and then erasing it would destroy the target, so
                ' picking the base is refused and the loop asks again.
                If Not promptResult1.ObjectId.Equals(promptResult.ObjectId) Then
                    Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                        Dim addTxt As String = ""
                        ' The object is opened for write because it is erased after a successful
                        ' merge.
                        Dim addEnt As Autodesk.AutoCAD.DatabaseServices.Entity = promptResult1.ObjectId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                        ' MText contributes its raw Contents, format codes included; DBText
                        ' contributes TextString. Other types leave addTxt at its initial value.
                        If TypeOf addEnt Is Autodesk.AutoCAD.DatabaseServices.MText Then
                            Dim addMtx As Autodesk.AutoCAD.DatabaseServices.MText = CType(addEnt, Autodesk.AutoCAD.DatabaseServices.MText)
                            addTxt = addMtx.Contents
                        ElseIf TypeOf addEnt Is Autodesk.AutoCAD.DatabaseServices.DBText Then
                            Dim addTxt1 As Autodesk.AutoCAD.DatabaseServices.DBText = CType(addEnt, Autodesk.AutoCAD.DatabaseServices.DBText)
                            addTxt = addTxt1.TextString
                        End If
                        ' The base is changed and the picked object erased only when IsValid
                        ' accepts addTxt; otherwise the picked object stays untouched.
                        If DotNetSupp.GenStrings.IsValid(addTxt) Then
                            Dim addMtx1 As Autodesk.AutoCAD.DatabaseServices.MText = promptResult.ObjectId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                            addMtx1.Contents += sepChr & addTxt
                            'erase entity.
                            addEnt.Erase()
                        End If
                        ' Commits after every pick, so each merge is saved on its own.
                        tr.Commit()
                    End Using
                Else
                    EchoString(ActEdt, "DS> Cannnot Use Base Mtext Object !!!", True)
                End If
            Else
                ' A non-OK pick (Enter, Esc or an empty spot) is the only way out of the loop.
                addLin = True
            End If
        End While
SkpAll:
    End Sub

    ''' <summary>
    ''' Applies one change to every selected MTEXT, chosen from these options. Align sets the
    ''' attachment point. Blank collapses repeated paragraph breaks. Height sets the text height.
    ''' Paste replaces contents with clipboard text. Scale and Rotate transform each object about
    ''' its own Location. Width sets the column width. The last option and values are stored in the
    ''' AnnMtxMod registry section.
    ''' </summary>
    Public Sub Modify()

        SetCommandHelp(ActEdt, "")

        'Set Up Selection Filter For MTEXT
        Const AppSec As String = "AnnMtxMod"

        Const EdtKey As String = "PriOpt"
        Const AliKey As String = "AliOpt"
        Const HgtKey As String = "TxtHgt"
        Const RotKey As String = "RotAng"
        Const SclKey As String = "SclFac"
        Const WidKey As String = "DefWid"

        Dim selLst As New List(Of Autodesk.AutoCAD.DatabaseServices.TypedValue)
        With selLst
            .Add(New Autodesk.AutoCAD.DatabaseServices.TypedValue(Autodesk.AutoCAD.DatabaseServices.DxfCode.Start, "MTEXT"))
        End With
        ActEdt.WriteMessage(vbLf & "DS> Select Mtext Objects ...")
        Dim selTyp As New Autodesk.AutoCAD.EditorInput.SelectionFilter(selLst.ToArray())
        Dim selRes As Autodesk.AutoCAD.EditorInput.PromptSelectionResult = ActEdt.GetSelection(selTyp)
        If selRes.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then Exit Sub

        SetCommandHelp(ActEdt, "")

        'Ask for action.
        Dim pKeyOptTop As New Autodesk.AutoCAD.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Option")
        With pKeyOptTop
            .Keywords.Add("Align")
            .Keywords.Add("Blank")
            .Keywords.Add("Height")
            .Keywords.Add("Paste")
            .Keywords.Add("Scale")
            .Keywords.Add("Rotate")
            .Keywords.Add("Width")
            ' The default option is the last one saved, or "Scale" the first time.
            .Keywords.Default = CStr(RegGetValue("ZalvaVio", AppSec, EdtKey, "Scale"))
        End With
        Dim resKeyOpt As Autodesk.AutoCAD.EditorInput.PromptResult = ActEdt.GetKeywords(pKeyOptTop)
        If resKeyOpt.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
            ' As in MultiFormat, status -5005 lets the command continue with StringResult; other
            ' non-OK statuses end it.
            If resKeyOpt.Status <> -5005 Then GoTo SkpAll
        End If
        RegPutValue("ZalvaVio", AppSec, EdtKey, resKeyOpt.StringResult)
        Select Case resKeyOpt.StringResult
            Case "Align"
                Dim pKeyOptTop1 As New Autodesk.AutoCAD.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Option")
                With pKeyOptTop1
                    .Keywords.Add("TopLeft")
                    .Keywords.Add("TopCenter")
                    .Keywords.Add("TopRight")
                    .Keywords.Add("MidLeft")
                    .Keywords.Add("MidCenter")
                    .Keywords.Add("MidRight")
                    .Keywords.Add("BotLeft")
                    .Keywords.Add("BotCenter")
                    .Keywords.Add("BotRight")
                    .Keywords.Default = CStr(RegGetValue("ZalvaVio", AppSec, AliKey, "TopLeft"))
                End With
                Dim resKeyOpt2 As Autodesk.AutoCAD.EditorInput.PromptResult = ActEdt.GetKeywords(pKeyOptTop1)
                ' The alignment prompt accepts only OK; any other status ends the command.
                If resKeyOpt2.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then GoTo SkpAll
                RegPutValue("ZalvaVio", AppSec, AliKey, resKeyOpt2.StringResult)
                Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                    For Each objId As Autodesk.AutoCAD.DatabaseServices.ObjectId In selRes.Value.GetObjectIds
                        Dim mText As Autodesk.AutoCAD.DatabaseServices.MText = objId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite, False, True)
                        ' Keyword names are shortened forms of the AttachmentPoint members, so
                        ' each keyword maps to exactly one case here.
                        Select Case resKeyOpt2.StringResult
                            Case "TopLeft" : mText.Attachment = Autodesk.AutoCAD.DatabaseServices.AttachmentPoint.TopLeft
                            Case "TopCenter" : mText.Attachment = Autodesk.AutoCAD.DatabaseServices.AttachmentPoint.TopCenter
                            Case "TopRight" : mText.Attachment = Autodesk.AutoCAD.DatabaseServices.AttachmentPoint.TopRight
                            Case "MidLeft" : mText.Attachment = Autodesk.AutoCAD.DatabaseServices.AttachmentPoint.MiddleLeft
                            Case "MidCenter" : mText.Attachment = Autodesk.AutoCAD.DatabaseServices.AttachmentPoint.MiddleCenter
                            Case "MidRight" : mText.Attachment = Autodesk.AutoCAD.DatabaseServices.AttachmentPoint.MiddleRight
                            Case "BotLeft" : mText.Attachment = Autodesk.AutoCAD.DatabaseServices.AttachmentPoint.BottomLeft
                            Case "BotCenter" : mText.Attachment = Autodesk.AutoCAD.DatabaseServices.AttachmentPoint.BottomCenter
                            Case "BotRight" : mText.Attachment = Autodesk.AutoCAD.DatabaseServices.AttachmentPoint.BottomRight
                        End Select
                    Next
                    tr.Commit()
                End Using
            Case "Blank"
                Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                    For Each objId As Autodesk.AutoCAD.DatabaseServices.ObjectId In selRes.Value.GetObjectIds
                        Dim mText As Autodesk.AutoCAD.DatabaseServices.MText = objId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite, False, True)
                        ' One Replace pass is not enough for runs of breaks: "\P\P\P" becomes
                        ' "\P\P" because matches do not overlap. The loop repeats until no pair is
                        ' left; for example, "\P\P\P\P" becomes "\P\P" and then "\P".
                        Do Until Not mText.Contents.Contains("\P\P")
                            mText.Contents = mText.Contents.Replace("\P\P", "\P")
                        Loop
                    Next
                    tr.Commit()
                End Using
            Case "Height"
                'Ask for height.
                Dim pdOptSet3 As New Autodesk.AutoCAD.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Text Height")
                With pdOptSet3
                    .AllowZero = False : .AllowNegative = False : .AllowNone = True
                    ' Without a saved height, the default is TextSize(ActEdt).
                    .DefaultValue = CDbl(RegGetValue("ZalvaVio", AppSec, HgtKey, TextSize(ActEdt)))
                End With
                Dim pdResSet3 As Autodesk.AutoCAD.EditorInput.PromptDoubleResult = ActEdt.GetDouble(pdOptSet3)
                If Not pdResSet3.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then GoTo SkpAll
                RegPutValue("ZalvaVio", AppSec, HgtKey, pdResSet3.Value)
                Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                    For Each objId As Autodesk.AutoCAD.DatabaseServices.ObjectId In selRes.Value.GetObjectIds
                        Dim mText As Autodesk.AutoCAD.DatabaseServices.MText = objId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite, False, True)
                        mText.TextHeight = pdResSet3.Value
                    Next
                    tr.Commit()
                End Using
            Case "Paste"
                'Copy From Clipboard
                If Not Clipboard.ContainsText Then
                    EchoString(ActEdt, "DS> Clipboard does not appear to contain text!", True)
                    GoTo SkpAll
                End If
                Dim clpTxt As String = Clipboard.GetText
                Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                    For Each objId As Autodesk.AutoCAD.DatabaseServices.ObjectId In selRes.Value.GetObjectIds
                        Dim mText As Autodesk.AutoCAD.DatabaseServices.MText = objId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite, False, True)
                        ' Every selected MTEXT receives the same clipboard text, replacing its
                        ' whole contents, including any format codes.
                        mText.Contents = clpTxt
                    Next
                    tr.Commit()
                End Using
            Case "Rotate"
                Dim pdOptSet2 As New Autodesk.AutoCAD.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Rotation Angle")
                With pdOptSet2
                    .AllowZero = False : .AllowNegative = False : .AllowNone = True
                    ' The default angle is the last value used, or 90.0 the first time.
                    .DefaultValue = CDbl(RegGetValue("ZalvaVio", AppSec, RotKey, 90.0))
                End With
                Dim pdResSet2 As Autodesk.AutoCAD.EditorInput.PromptDoubleResult = ActEdt.GetDouble(pdOptSet2)
                If Not pdResSet2.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then GoTo SkpAll
                RegPutValue("ZalvaVio", AppSec, RotKey, pdResSet2.Value)
                Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                    For Each objId As Autodesk.AutoCAD.DatabaseServices.ObjectId In selRes.Value.GetObjectIds
                        Dim mText As Autodesk.AutoCAD.DatabaseServices.MText = objId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite, False, True)
                        ' The entered degrees are converted to radians and rotated about world Z
                        ' through each object's own Location, so the turn is relative. For text
                        ' lying in the XY plane, an object at 30° with 90 entered ends at 120°.
                        mText.TransformBy(Autodesk.AutoCAD.Geometry.Matrix3d.Rotation(DotNetSupp.GenDouble.ToRadians(pdResSet2.Value), _
                                                                                      New Autodesk.AutoCAD.Geometry.Vector3d(0.0, 0.0, 1.0), _
                                                                                      mText.Location))
                    Next
                    tr.Commit()
                End Using
            Case "Scale"
                'ask for scale factor.
                Dim pdOptSet As New Autodesk.AutoCAD.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Scale Factor")
                With pdOptSet
                    .AllowZero = False : .AllowNegative = False : .AllowNone = True
                    .DefaultValue = CDbl(RegGetValue("ZalvaVio", AppSec, SclKey, 1.0))
                End With
                Dim pdResSet As Autodesk.AutoCAD.EditorInput.PromptDoubleResult = ActEdt.GetDouble(pdOptSet)
                If Not pdResSet.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then GoTo SkpAll
                ' Exactly 1.0 would change nothing, so the transaction is skipped and 1.0 is not
                ' saved as the default.
                If Not pdResSet.Value.Equals(1.0) Then
                    RegPutValue("ZalvaVio", AppSec, SclKey, pdResSet.Value)
                    Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                        For Each objId As Autodesk.AutoCAD.DatabaseServices.ObjectId In selRes.Value.GetObjectIds
                            Dim mText As Autodesk.AutoCAD.DatabaseServices.MText = objId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite, False, True)
                            ' Scaling about Location keeps that point fixed while the transform
                            ' scales the object's size; for example, factor 2 turns a height of
                            ' 2.5 into 5.
                            mText.TransformBy(Autodesk.AutoCAD.Geometry.Matrix3d.Scaling(pdResSet.Value, mText.Location))
                        Next
                        tr.Commit()
                    End Using
                Else
                    EchoString(ActEdt, "DS> Nothing To Do !!!", True)
                End If
            Case "Width"
                ' A distance prompt lets the user either type the width or pick two points to
                ' measure it; the default is the last width or 10.0.
                Dim pdOptSet3 As New Autodesk.AutoCAD.EditorInput.PromptDistanceOptions(vbCrLf & "DS> New Width:")
                With pdOptSet3
                    .AllowZero = False : .AllowNegative = False : .AllowNone = True
                    .DefaultValue = CDbl(RegGetValue("ZalvaVio", AppSec, WidKey, 10.0))
                End With
                Dim pdResSet3 As Autodesk.AutoCAD.EditorInput.PromptDoubleResult = ActEdt.GetDistance(pdOptSet3)
                If Not pdResSet3.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then GoTo SkpAll
                RegPutValue("ZalvaVio", AppSec, WidKey, pdResSet3.Value)
                Using tr As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                    For Each objId As Autodesk.AutoCAD.DatabaseServices.ObjectId In selRes.Value.GetObjectIds
                        Dim mText As Autodesk.AutoCAD.DatabaseServices.MText = objId.GetObject(Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite, False, True)
                        ' Only the column width changes; text height and contents stay as they
                        ' were, so line wrapping is what moves.
                        mText.Width = pdResSet3.Value
                    Next
                    tr.Commit()
                End Using
        End Select
' Common exit for cancelled prompts; nothing after the label changes state.
SkpAll:

    End Sub

End Module
