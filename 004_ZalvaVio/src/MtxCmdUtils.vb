' Links MTEXT objects to external text or RTF files and runs MTEXT editing commands. A link is
' xdata under the ExtApp application name: group 1001 holds the name and group 1000 holds the file
' path. ExtLink and ExtPlace create links, ExtChange and ExtReplace retarget them, and ExtRemove
' drops them. ExtUpdAll, ExtUpdSel and ExtChange all reload text through the private ExtUpdSub.
' JoinLines merges other text into one base MTEXT, and Modify applies one chosen property change
' to a selection, remembering each choice in the registry for the next run.
Imports System.IO
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.ApplicationServices.Application
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports DotNetSupp
Imports GenOther
Imports GenTypeDef
Imports SupExtEditor

''' <summary>
''' Every command here works on the active editor and database; the helper calls prompt, read or
''' write through handles (Long) or ObjectIds.
''' </summary>
Public Module MtxCmdUtils

#Region " Mtext With External File Links Properties "

    '==================================================================================================
    Private Const ExtApp As String = "DSTP_EXTMTXT"
    '==================================================================================================
    Public Sub ExtChange()
        '==================================================================================================
        Call SetCommandHelp(ActEdt, "")
        ' A handle of 0 means nothing has been picked yet; PmtGetObject fills it only when it
        ' returns True.
        Dim ObjHnd As Long = 0
        If PmtGetObject("DS> Select MTEXT Object: ", ObjHnd, , "MTEXT") = True Then
            Dim EntMtx As New DsMtextX : Call MtextGetX(ObjHnd, EntMtx)
            Dim TypCds() As Short = Nothing : Dim TypVals() As Object = Nothing
            ' Only MTEXT that already has ExtApp xdata can be retargeted; unlinked objects fall
            ' through with no message.
            If ObjXdataGetX(ObjHnd, ExtApp, TypCds, TypVals) = True Then
                ' Node 1 Contains External File Name Path
                Dim TexFil As String = CStr(TypVals(1))
                ' Index 1 is read because index 0 holds the 1001 application name, as written by
                ' ExtLink and ExtPlace.
                Using FilDgl As New Windows.Forms.OpenFileDialog
                    FilDgl.Filter = "All Supported Formats|*.rtf;*.txt|Rich Text Format (*.rtf)|*.rtf|Plain Text Format (*.txt)|*.txt"
                    FilDgl.Title = "Select Document"
                    ' The dialog opens in the folder of the stored path with that file
                    ' preselected, so the user starts from the current link.
                    FilDgl.InitialDirectory = IO.Path.GetDirectoryName(TexFil)
                    FilDgl.FileName = TexFil
                    If FilDgl.ShowDialog = DialogResult.OK Then
                        ' Passing the new name makes ExtUpdSub reload the text and also rewrite
                        ' the stored path, but only when the new file exists and passes IsValid.
                        Call ExtUpdSub(ObjHnd, FilDgl.FileName)
                    End If
                End Using
            End If
        End If
    End Sub
    '==================================================================================================
    Public Sub ExtLink()
        '==================================================================================================
        Call SetCommandHelp(ActEdt, "")
        Dim ObjHnd As Long = 0
        If PmtGetObject("DS> Select MTEXT Object: ", ObjHnd, , "MTEXT") = True Then
            Dim EntMtx As New DsMtextX : Call MtextGetX(ObjHnd, EntMtx)
            ' The object's current text is taken before the dialog, so the chosen file gets
            ' exactly what the drawing shows at that moment.
            Dim TexStr As String = EntMtx.Text
            Using SavTxt As New Windows.Forms.SaveFileDialog
                SavTxt.Filter = "Text Files (*.txt)|*.txt"
                SavTxt.Title = "Select Text File"
                ' A cancelled dialog leaves both the drawing and the disk untouched.
                If SavTxt.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Add Info to The Drawing
                    File.WriteAllText(SavTxt.FileName, TexStr, System.Text.Encoding.UTF8)
                    ' A two-entry xdata record: 1001 names the registered application and 1000 is
                    ' a string, here the full file path.
                    Dim TypCds(1) As Short : Dim TypVals(1) As Object
                    TypCds(0) = 1001 : TypVals(0) = ExtApp
                    TypCds(1) = 1000 : TypVals(1) = SavTxt.FileName
                    ' The application name is passed separately from the arrays because the helper
                    ' takes the owner name as its own argument.
                    Call ObjXdataAddX(ObjHnd, CType(TypVals(0), String), TypCds, TypVals)
                    ' Update Text From External Document
                    Call ExtUpdSub(ObjHnd, SavTxt.FileName)
                End If
            End Using
        End If
    End Sub
    '==================================================================================================
    Public Sub ExtPlace()
        '==================================================================================================
        Call SetCommandHelp(ActEdt, "")
        ' SnePnt is the insertion point; EndPnt, from the second prompt, sets both rotation and
        ' width.
        Dim SnePnt As New PointXYZ : Dim EndPnt As New PointXYZ
        If PmtGetPoint("DS> External MTEXT insertion point:", Nothing, SnePnt) = True Then
            ' ORTHOMODE is saved here and only changed after the first point succeeds, so a cancel
            ' at the first prompt leaves it as it was.
            Dim ObjSav As Integer = CInt(GetSystemVariable("ORTHOMODE"))
            SetSystemVariable("ORTHOMODE", 1)
            Call EchoString(ActEdt, "DS> Note: Turn ortho off [F8] to drag rotation.")
            ' The True argument and SnePnt as base give a rubber-band line from the insertion
            ' point to the second point.
            If PmtGetPoint("DS> Second point for rotation & width:", SnePnt, EndPnt, True) = True Then
                Using FilDgl As New Windows.Forms.OpenFileDialog
                    FilDgl.Filter = "All Supported Formats|*.rtf;*.txt|Rich Text Format (*.rtf)|*.rtf|Plain Text Format (*.txt)|*.txt"
                    FilDgl.Title = "Open Document"
                    FilDgl.InitialDirectory = Prefix(ActEdt)
                    If FilDgl.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' The whole file is read into the MTEXT text; RTF files are passed through
                        ' as read, with no conversion here.
                        Dim ExtTxt As String = File.ReadAllText(FilDgl.FileName, System.Text.Encoding.Default)
                        Dim ExtMtx As New DsMtextX : ExtMtx.Text = ExtTxt
                        ExtMtx.InsPnt = SnePnt
                        ExtMtx.Rotation = AngleMath(XYZ2P3D(SnePnt), XYZ2P3D(EndPnt))
                        ' The width is the distance between the two picks; for example (0,0) and
                        ' (10,0) give a width of 10.
                        ExtMtx.Width = DistanceX(SnePnt, EndPnt)
                        ' Text height comes from the TEXTSIZE system variable, not from the file.
                        ExtMtx.Height = CDbl(GetSystemVariable("TEXTSIZE"))
                        ' The new object goes on the layer named "Current", and the returned
                        ' handle is what the link xdata is then attached to.
                        Dim ObjHnd As Long = MtextAddX("Current", ExtMtx)
                        Dim TypCds(1) As Short : Dim TypVals(1) As Object
                        TypCds(0) = 1001 : TypVals(0) = ExtApp
                        TypCds(1) = 1000 : TypVals(1) = FilDgl.FileName
                        Call ObjXdataAddX(ObjHnd, CType(TypVals(0), String), TypCds, TypVals)
                    End If
                End Using
            End If
            ' Restored on every path after the first point, including a cancelled second point or
            ' dialog.
            SetSystemVariable("ORTHOMODE", ObjSav)
        End If
    End Sub
    '==================================================================================================
    Public Sub ExtRemove()
        '==================================================================================================
        Call SetCommandHelp(ActEdt, "")
        ' A selection filter: group 0 limits the pick to MTEXT, and group 1001 keeps only objects
        ' carrying ExtApp xdata.
        Dim TypCds(1) As Short : Dim TypVals(1) As String
        TypCds(0) = 0 : TypVals(0) = "MTEXT"
        TypCds(1) = 1001 : TypVals(1) = ExtApp
        Dim HndLst As List(Of Long) = PmtGetSelection("DS> Select Mtext Objects to Remove Links ...", TypCds, TypVals)
        ' An empty selection skips the progress bar entirely.
        If HndLst.Count > 0 Then
            Call ProgressInit(ActEdt, "Updating: ", HndLst.Count)
            For Each TxtHnd In HndLst
                ' Only the link xdata is removed; the MTEXT keeps the text it last loaded.
                Call ObjXdataRemoveX(TxtHnd, ExtApp)
                Call ProgressBump(ActEdt)
            Next
            Call ProgressStop(ActEdt)
        End If
    End Sub
    '==================================================================================================
    Public Sub ExtReplace()
        '==================================================================================================
        Call SetCommandHelp(ActEdt, "")
        ' Same filter as ExtRemove, so only linked MTEXT can be selected.
        Dim TypCds(1) As Short : Dim TypVals(1) As String
        TypCds(0) = 0 : TypVals(0) = "MTEXT"
        TypCds(1) = 1001 : TypVals(1) = ExtApp
        Dim HndLst As List(Of Long) = PmtGetSelection("DS> Select Mtext Objects to Evaluate ...", TypCds, TypVals)
        If HndLst.Count > 0 Then
            Dim FndStr As String = "" : Dim RepStr As String = ""
            If PmtGetString("DS> Find String: ", Nothing, FndStr) = True Then
                If PmtGetString("DS> Replacement: ", Nothing, RepStr) = True Then
                    ' The find string must pass IsValid, while an empty replacement is allowed, so
                    ' a match can be deleted from the path.
                    If GenStrings.IsValid(FndStr) = True Then
                        Call ProgressInit(ActEdt, "Updating: ", HndLst.Count)
                        For Each TxtHnd In HndLst
                            Dim XdaCds() As Short = Nothing : Dim XdaVals() As Object = Nothing
                            If ObjXdataGetX(TxtHnd, ExtApp, XdaCds, XdaVals) = True Then
                                ' Node 1 Contains File Name Path
                                Dim FilNam As String = CStr(XdaVals(1))
                                ' A plain, case-sensitive substring replace on the path; for
                                ' example "Old\a.txt" with find "Old" and replacement "New" gives
                                ' "New\a.txt".
                                Dim NewStr As String = FilNam.Replace(FndStr, RepStr)
                                ' Only the stored path changes; the text is not reloaded here, so
                                ' a later update reads the new file.
                                XdaVals(1) = NewStr
                                ' The record read back is written back whole, so the 1001 name at
                                ' index 0 and the codes stay as found.
                                Call ObjXdataAddX(TxtHnd, CStr(XdaVals(0)), XdaCds, XdaVals)
                            End If
                            Call ProgressBump(ActEdt)
                        Next
                        Call ProgressStop(ActEdt)
                    End If
                End If
            End If
        End If
    End Sub
    '==================================================================================================
    Public Sub ExtUpdAll()
        '==================================================================================================
        Dim TypCds(1) As Short : Dim TypVals(1) As String
        TypCds(0) = 0 : TypVals(0) = "MTEXT"
        TypCds(1) = 1001 : TypVals(1) = ExtApp
        ' The drawing is scanned without a prompt, using the same MTEXT-plus-ExtApp filter as the
        ' interactive commands.
        Dim HndLst As List(Of Long) = GetSelectSetX(TypCds, TypVals, "")
        If HndLst.Count > 0 Then
            For Each TxtHnd In HndLst
                ' The result is ignored, so files that are missing or empty are skipped silently;
                ' ExtUpdSel is the variant that reports them.
                Call ExtUpdSub(TxtHnd)
            Next
        End If
    End Sub
    '==================================================================================================
    Public Sub ExtUpdSel()
        '==================================================================================================
        Call SetCommandHelp(ActEdt, "")
        Dim TypCds(1) As Short : Dim TypVals(1) As String
        TypCds(0) = 0 : TypVals(0) = "MTEXT"
        TypCds(1) = 1001 : TypVals(1) = ExtApp
        Dim HndLst As List(Of Long) = PmtGetSelection("DS> Select MTEXT Objects to update ...", TypCds, TypVals)
        If HndLst.Count > 0 Then
            Call ProgressInit(ActEdt, "Updating: ", HndLst.Count)
            For Each TxtHnd In HndLst
                ' A False result, such as a missing or empty file, is reported with the object's
                ' handle and the loop goes on.
                If ExtUpdSub(TxtHnd) = False Then
                    Call EchoString(ActEdt, "DS> Error [" & TxtHnd.ToString & "] Failed To Update.")
                End If
                Call ProgressBump(ActEdt)
            Next
            Call ProgressStop(ActEdt)
        End If
    End Sub
    '==================================================================================================
    Private Function ExtUpdSub(ByVal ObjHnd As Long, Optional ByVal NewFil As String = "") As Boolean
        '==================================================================================================
        Call SetCommandHelp(ActEdt, "")
        ' The result stays False unless every step below succeeds.
        ExtUpdSub = False
        ' The current MTEXT properties are loaded first so that only the text is replaced when the
        ' object is written back.
        Dim EntMtx As New DsMtextX : Call MtextGetX(ObjHnd, EntMtx)
        Dim TypCds() As Short = Nothing : Dim TypVals() As Object = Nothing
        ' Objects without ExtApp xdata are never changed and return False.
        If ObjXdataGetX(ObjHnd, ExtApp, TypCds, TypVals) = True Then
            ' Node 1 Contains File Name Path
            Dim FilNam As String = CType(IIf(IsValid(NewFil) = True, NewFil, TypVals(1)), String)
            ' Does File Name Exist
            If System.IO.File.Exists(FilNam) = True Then
                ' Read with Encoding.Default, the system code page.
                Dim ExtTxt As String = File.ReadAllText(FilNam, System.Text.Encoding.Default)
                ' Do Not Overwrite With Blank Text
                If IsValid(ExtTxt) = True Then
                    ' The text is written before the xdata, so the link is only moved to a new
                    ' file after that file's text has been applied.
                    EntMtx.Text = ExtTxt : Call MtextUpdateX(ObjHnd, EntMtx, True)
                    ' Update File Name if Changed
                    If IsValid(NewFil) = True Then
                        ' The xdata is only rewritten when a new file was given, so plain
                        ' refreshes leave it untouched.
                        TypVals(1) = FilNam
                        Call ObjXdataAddX(ObjHnd, CType(TypVals(0), String), TypCds, TypVals)
                    End If
                    ExtUpdSub = True
                End If
            End If
        End If
    End Function
#End Region
#Region " Multiformat Mtext "
    '==================================================================================================
    Public Sub MultiFormat()
        '==================================================================================================
        Call MsgBox("Function UnSupported on Current CAD Engine/Version", MsgBoxStyle.Exclamation)
    End Sub
#End Region
#Region " Join Text To Mtext "
    '==================================================================================================
    Public Sub JoinLines()
        '==================================================================================================
        Call SetCommandHelp(ActEdt, "")
        ' Get Parameters ...
        Dim StrRes As Autodesk.AutoCAD.EditorInput.PromptResult
        ' The keyword prompt is shown first; its default is the last separator saved in the
        ' registry, or "Space" the first time.
        Dim StrKeys As New Autodesk.AutoCAD.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Separate by:")
        StrKeys.Keywords.Add("1-Return")
        StrKeys.Keywords.Add("2-Returns")
        StrKeys.Keywords.Add("Nothing")
        StrKeys.Keywords.Add("Space")
        StrKeys.Keywords.Default = CType(RegGetValue("ZalvaVio", "MtxJoiLin", "SepChr", "Space"), String)
        StrRes = ActEdt.GetKeywords(StrKeys)
        ' Any status other than OK, including a cancel, ends the command before anything is saved.
        If StrRes.Status <> PromptStatus.OK Then Exit Sub
        ' Select Text Object
        Dim ObjRes As Autodesk.AutoCAD.EditorInput.PromptEntityResult
        Dim ObjOpt As New Autodesk.AutoCAD.EditorInput.PromptEntityOptions(vbLf & "DS> Pick Base Mtext Object:")
        ObjOpt.SetRejectMessage(vbLf & "DS> Object must be Mtext.")
        ' The True flag allows classes derived from MText as well.
        ObjOpt.AddAllowedClass(GetType(MText), True)
        Dim TypVals As New List(Of TypedValue)
        TypVals.Add(New TypedValue(Autodesk.AutoCAD.DatabaseServices.DxfCode.Start, "MText"))
        ObjRes = ActEdt.GetEntity(ObjOpt)
        If ObjRes.Status <> PromptStatus.OK Then Exit Sub
        ' The separator choice is only saved once a base object has been picked, so a cancel at
        ' the pick keeps the old default.
        Call RegPutValue("ZalvaVio", "MtxJoiLin", "SepChr", CType(StrRes.StringResult, String))
        Dim SepChr As String = ""
        ' "\P" is the MTEXT paragraph break code; "Nothing" takes the Else branch and keeps an
        ' empty separator. For example, base "A" plus "B" with 2-Returns gives "A\P\PB".
        Select Case StrRes.StringResult
            Case "1-Return" : SepChr = "\P"
            Case "2-Returns" : SepChr = "\P\P"
            Case "Space" : SepChr = " "
            Case Else
        End Select
        Dim ExiFlg As Boolean = False
        ' Picks repeat until a prompt fails, such as Enter or Esc, so any number of objects can be
        ' appended in turn.
        Do Until ExiFlg = True
            ' Select Text/Mtext
            Dim TxtRes As Autodesk.AutoCAD.EditorInput.PromptEntityResult
            Dim ObjSel As New Autodesk.AutoCAD.EditorInput.PromptEntityOptions(vbLf & "DS> Pick Text/Mtext Object to Add::")
            Dim TypTxt As New List(Of TypedValue)
            TypTxt.Add(New TypedValue(Autodesk.AutoCAD.DatabaseServices.DxfCode.Start, "Text,MText"))
            TxtRes = ActEdt.GetEntity(ObjSel)
            If TxtRes.Status <> PromptStatus.OK Then ExiFlg = True : Exit Do
            ' Picking the base again would append it to itself and then erase it, so that pick is
            ' refused.
            If TxtRes.ObjectId.Equals(ObjRes.ObjectId) = False Then
                ' Each appended object gets its own transaction, so earlier joins stay committed
                ' if a later pick is cancelled.
                Dim ActTrx As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction
                Using ActTrx
                    Dim NewTxt As String = ""
                    Dim NewEnt As Entity = TxtRes.ObjectId.GetObject(OpenMode.ForWrite)
                    ' Only MTEXT and single-line text give text; any other entity leaves NewTxt
                    ' empty and is not touched.
                    If TypeOf NewEnt Is MText Then
                        Dim NewMtx As MText = NewEnt
                        NewTxt = NewMtx.Contents
                    ElseIf TypeOf NewEnt Is DBText Then
                        Dim NewTxt1 As DBText = NewEnt
                        NewTxt = NewTxt1.TextString
                    End If
                    ' Empty text is not appended, and its source object is not erased.
                    If IsValid(NewTxt) = True Then
                        Dim ObjMtx As MText = ObjRes.ObjectId.GetObject(OpenMode.ForWrite)
                        ObjMtx.Contents &= SepChr & NewTxt
                        ' The source is erased only after its text has been added to the base
                        ' within the same transaction.
                        NewEnt.Erase()
                    End If
                    ' Committed even when nothing changed, so the transaction always closes in the
                    ' same way.
                    ActTrx.Commit()
                End Using
            Else
                Call EchoString(ActEdt, "DS> Cannnot Use Base Mtext Object !!!")
            End If
        Loop
    End Sub
#End Region
#Region " Modify Mtext "
    '==================================================================================================
    Public Sub Modify()
        '==================================================================================================
        ' Define Entity Type By 'Filter'
        Call SetCommandHelp(ActEdt, "")
        Dim SelTyp As New List(Of TypedValue)
        SelTyp.Add(New TypedValue(Autodesk.AutoCAD.DatabaseServices.DxfCode.Start, "MTEXT"))
        ActEdt.WriteMessage(vbLf & "DS> Select Mtext Objects ...")
        Dim SelFil As New Autodesk.AutoCAD.EditorInput.SelectionFilter(SelTyp.ToArray)
        Dim SelRes As Autodesk.AutoCAD.EditorInput.PromptSelectionResult = ActEdt.GetSelection(SelFil)
        ' Only OK continues; an empty or cancelled selection ends the command.
        If SelRes.Status <> PromptStatus.OK Then Exit Sub
        Call SetCommandHelp(ActEdt, "")
        Dim AliKey As New Autodesk.AutoCAD.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Option")
        AliKey.Keywords.Add("Align")
        AliKey.Keywords.Add("Blank")
        AliKey.Keywords.Add("Height")
        AliKey.Keywords.Add("Paste")
        AliKey.Keywords.Add("Scale")
        AliKey.Keywords.Add("Rotate")
        AliKey.Keywords.Add("Width")
        ' The main option defaults to the last one used, saved under "PriOpt", with "Scale" the
        ' first time.
        AliKey.Keywords.Default = CType(RegGetValue("ZalvaVio", "AnnMtxMod", "PriOpt", "Scale"), String)
        Dim AliRes As Autodesk.AutoCAD.EditorInput.PromptResult = ActEdt.GetKeywords(AliKey)
        ' A Keyword status is accepted as well as OK.
        If AliRes.Status <> PromptStatus.OK And AliRes.Status <> PromptStatus.Keyword Then Exit Sub
        Call RegPutValue("ZalvaVio", "AnnMtxMod", "PriOpt", CType(AliRes.StringResult, String))
        Select Case AliRes.StringResult
            Case "Align"
                Dim SubKey As New Autodesk.AutoCAD.EditorInput.PromptKeywordOptions(vbCrLf & "DS> Option")
                SubKey.Keywords.Add("TopLeft")
                SubKey.Keywords.Add("TopCenter")
                SubKey.Keywords.Add("TopRight")
                SubKey.Keywords.Add("MidLeft")
                SubKey.Keywords.Add("MidCenter")
                SubKey.Keywords.Add("MidRight")
                SubKey.Keywords.Add("BotLeft")
                SubKey.Keywords.Add("BotCenter")
                SubKey.Keywords.Add("BotRight")
                ' The alignment choice is remembered separately under "AliOpt".
                SubKey.Keywords.Default = CType(RegGetValue("ZalvaVio", "AnnMtxMod", "AliOpt", "TopLeft"), String)
                Dim SubRes As Autodesk.AutoCAD.EditorInput.PromptResult = ActEdt.GetKeywords(SubKey)
                If SubRes.Status <> PromptStatus.OK Then Exit Sub
                Call RegPutValue("ZalvaVio", "AnnMtxMod", "AliOpt", CType(SubRes.StringResult, String))
                ' One transaction covers the whole selection, so all objects change together on
                ' Commit.
                Using ActTns As Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each CblLin As ObjectId In SelRes.Value.GetObjectIds
                        ' The arguments False and True skip erased objects and open objects on
                        ' locked layers too.
                        Dim MtxObj As MText = CblLin.GetObject(OpenMode.ForWrite, False, True)
                        Select Case SubRes.StringResult
                            ' Keyword names map onto AttachmentPoint members; for example
                            ' "TopCenter" sets TopMid and "BotCenter" sets BottomCenter.
                            Case "TopLeft" : MtxObj.Attachment = AttachmentPoint.TopLeft
                            Case "TopCenter" : MtxObj.Attachment = AttachmentPoint.TopMid
                            Case "TopRight" : MtxObj.Attachment = AttachmentPoint.TopRight
                            Case "MidLeft" : MtxObj.Attachment = AttachmentPoint.MiddleLeft
                            Case "MidCenter" : MtxObj.Attachment = AttachmentPoint.MiddleCenter
                            Case "MidRight" : MtxObj.Attachment = AttachmentPoint.MiddleRight
                            Case "BotLeft" : MtxObj.Attachment = AttachmentPoint.BottomLeft
                            Case "BotCenter" : MtxObj.Attachment = AttachmentPoint.BottomCenter
                            Case "BotRight" : MtxObj.Attachment = AttachmentPoint.BottomRight
                        End Select
                    Next
                    ActTns.Commit()
                End Using
            Case "Blank"
                Using ActTns As Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each CblLin As ObjectId In SelRes.Value.GetObjectIds
                        Dim MtxObj As MText = CblLin.GetObject(OpenMode.ForWrite, False, True)
                        ' A single Replace can leave doubles behind, so it repeats until none
                        ' remain; for example "\P\P\P" becomes "\P\P" and then "\P", so any run of
                        ' blank paragraphs ends as one break.
                        Do While MtxObj.Contents.Contains("\P\P")
                            MtxObj.Contents = MtxObj.Contents.Replace("\P\P", "\P")
                        Loop
                    Next
                    ActTns.Commit()
                End Using
            Case "Height"
                Dim HgtOpt As New Autodesk.AutoCAD.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Text Height")
                ' AllowNone lets Enter accept the default; zero and negative heights are refused
                ' by the prompt.
                HgtOpt.AllowZero = False : HgtOpt.AllowNegative = False : HgtOpt.AllowNone = True
                ' The default is the last height saved, or TextSize of the editor when none has
                ' been stored yet.
                HgtOpt.DefaultValue = CType(RegGetValue("ZalvaVio", "AnnMtxMod", "TxtHgt", TextSize(ActEdt)), Double)
                Dim HgtRes As Autodesk.AutoCAD.EditorInput.PromptDoubleResult = ActEdt.GetDouble(HgtOpt)
                If HgtRes.Status <> PromptStatus.OK Then Exit Sub
                Call RegPutValue("ZalvaVio", "AnnMtxMod", "TxtHgt", CType(HgtRes.Value, Double))
                Using ActTns As Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each CblLin As ObjectId In SelRes.Value.GetObjectIds
                        Dim MtxObj As MText = CblLin.GetObject(OpenMode.ForWrite, False, True)
                        ' The same height goes on every selected object; inline height codes
                        ' inside the contents are left as they are.
                        MtxObj.TextHeight = HgtRes.Value
                    Next
                    ActTns.Commit()
                End Using
            Case "Paste"
                ' Without text on the clipboard nothing is opened and only a message is shown.
                If Windows.Forms.Clipboard.ContainsText = True Then
                    Dim NewTxt As String = Windows.Forms.Clipboard.GetText
                    Using ActTns As Transaction = ActDbs.TransactionManager.StartTransaction
                        For Each MtxObj As ObjectId In SelRes.Value.GetObjectIds
                            Dim MtxCur As MText = MtxObj.GetObject(OpenMode.ForWrite, False, True)
                            ' The clipboard text replaces the whole contents of every selected
                            ' object, so all of them end up with the same text.
                            MtxCur.Contents = NewTxt
                        Next
                        ActTns.Commit()
                    End Using
                Else
                    Call EchoString(ActEdt, "DS> Clipboard does not appear to contain text!")
                End If
            Case "Rotate"
                Dim AngOpt As New Autodesk.AutoCAD.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Rotation Angle")
                ' Only positive angles are accepted, and Enter reuses the last angle, or 90 the
                ' first time.
                AngOpt.AllowZero = False : AngOpt.AllowNegative = False : AngOpt.AllowNone = True
                AngOpt.DefaultValue = CType(RegGetValue("ZalvaVio", "AnnMtxMod", "RotAng", 90.0), Double)
                Dim AngRes As Autodesk.AutoCAD.EditorInput.PromptDoubleResult = ActEdt.GetDouble(AngOpt)
                If AngRes.Status <> PromptStatus.OK Then Exit Sub
                Call RegPutValue("ZalvaVio", "AnnMtxMod", "RotAng", CType(AngRes.Value, Double))
                Using ActTns As Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each MtxObj As ObjectId In SelRes.Value.GetObjectIds
                        Dim MtxCur As MText = MtxObj.GetObject(OpenMode.ForWrite, False, True)
                        ' Each object turns about its own Location around the Z axis, so every
                        ' note rotates in place rather than about a shared point.
                        MtxCur.TransformBy(Matrix3d.Rotation(ToRadians(AngRes.Value), New Vector3d(0, 0, 1), MtxCur.Location))
                    Next
                    ActTns.Commit()
                End Using
            Case "Scale"
                Dim SclOpt As New Autodesk.AutoCAD.EditorInput.PromptDoubleOptions(vbCrLf & "DS> Scale Factor")
                SclOpt.AllowZero = False : SclOpt.AllowNegative = False : SclOpt.AllowNone = True
                SclOpt.DefaultValue = CType(RegGetValue("ZalvaVio", "AnnMtxMod", "SclFac", 1.0), Double)
                Dim SclRes As Autodesk.AutoCAD.EditorInput.PromptDoubleResult = ActEdt.GetDouble(SclOpt)
                If SclRes.Status <> PromptStatus.OK Then Exit Sub
                ' A factor of exactly 1.0 would change nothing, so it is reported, and it is not
                ' saved as the new default.
                If SclRes.Value.Equals(1.0) = False Then
                    Call RegPutValue("ZalvaVio", "AnnMtxMod", "SclFac", CType(SclRes.Value, Double))
                    Using ActTns As Transaction = ActDbs.TransactionManager.StartTransaction
                        For Each MtxObj As ObjectId In SelRes.Value.GetObjectIds
                            Dim MtxCur As MText = MtxObj.GetObject(OpenMode.ForWrite, False, True)
                            ' Scaling about each object's own Location keeps its insertion point
                            ' fixed while size and spacing change.
                            MtxCur.TransformBy(Matrix3d.Scaling(SclRes.Value, MtxCur.Location))
                        Next
                        ActTns.Commit()
                    End Using
                Else
                    Call EchoString(ActEdt, "DS> Nothing To Do !!!")
                End If
            Case "Width"
                Dim WidOpt As New Autodesk.AutoCAD.EditorInput.PromptDistanceOptions(vbCrLf & "DS> New Width:")
                WidOpt.AllowZero = False : WidOpt.AllowNegative = False : WidOpt.AllowNone = True
                WidOpt.DefaultValue = CType(RegGetValue("ZalvaVio", "AnnMtxMod", "DefWid", 10.0), Double)
                ' GetDistance accepts a typed value or two picked points, and the result is the
                ' distance between them.
                Dim WidRes As Autodesk.AutoCAD.EditorInput.PromptDoubleResult = ActEdt.GetDistance(WidOpt)
                If WidRes.Status <> PromptStatus.OK Then Exit Sub
                Call RegPutValue("ZalvaVio", "AnnMtxMod", "DefWid", CType(WidRes.Value, Double))
                Using ActTns As Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each MtxObj As ObjectId In SelRes.Value.GetObjectIds
                        ' The third argument opens notes on locked layers too, as in the other options.
                        Dim MtxCur As MText = MtxObj.GetObject(OpenMode.ForWrite, False, True)
                        ' The same width goes on every object whatever its current size.
                        MtxCur.Width = CType(WidRes.Value, Double)
                    Next
                    ActTns.Commit()
                End Using
        End Select
    End Sub
#End Region
End Module
