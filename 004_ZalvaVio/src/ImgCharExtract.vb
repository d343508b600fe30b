#Region "Imports"
Imports System.IO
Imports System.Xml
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports DotNetSupp
#End Region

Partial Public Class ImgCharExtract

#Region "Globals"

#Region "Private"

    ''' <summary>
    ''' One recognised word, or a run of words merged onto one line, with its corners already
    ''' converted to drawing coordinates; BoxHgt and BoxWid are kept apart from the corners so a
    ''' merge can widen the box without moving TopLft.
    ''' </summary>
    Private Structure ImgOcrType
        Dim TopLft As Point3d
        Dim BotRgt As Point3d
        Dim BoxHgt As Double
        Dim BoxWid As Double
        Dim TxtStr As String
        Dim RotAng As Double
    End Structure

    ''' <summary>
    ''' Extents of the area cut from the image when the rectangle option is chosen; PrcOcr_Click
    ''' passes it to SaveRegion.
    ''' </summary>
    Private UseExt As Extents3d
    ''' <summary>
    ''' Set while the code itself fills the grid or the edit box, so that SplTxt_TextChanged does
    ''' not treat those updates as user edits and flag rows as changed.
    ''' </summary>
    Private PrcAct As Boolean
    Private ObjKey As String
    ''' <summary>
    ''' Boundary points of the closed object picked in ObjPik_Click; PrcOcr_Click uses them in
    ''' object mode to cut the image region.
    ''' </summary>
    Private UseBnd As List(Of Point3d)
    ''' <summary>
    ''' Maps an image name to its entity id; PrcOcr_Click looks up the name shown in ImgLst here,
    ''' and ImgPik_Click searches the values to find a picked image's name.
    ''' </summary>
    Private ImgDic As Dictionary(Of String, ObjectId)

    ''' <summary>
    ''' WPF TextBox used only for spelling checks: a single word is assigned to Text and
    ''' GetSpellingError(0) returns Nothing when that word is spelled correctly.
    ''' </summary>
    Private SplBox As System.Windows.Controls.TextBox

#End Region

#End Region

#Region "Methods"

#Region "Private"

    ''' <summary>
    ''' The three area options act as a group: each enables only the control that belongs to it, so
    ''' a pick button is live only while its mode is checked.
    ''' </summary>
    Private Sub AreOptCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AreAll.CheckedChanged,
                                                                                                  AreObj.CheckedChanged,
                                                                                                  AreRec.CheckedChanged
        ExiBtn.Enabled = Me.AreAll.Checked
        ObjPik.Enabled = Me.AreObj.Checked
        RecPik.Enabled = Me.AreRec.Checked
    End Sub

    ''' <summary>
    ''' Writes grid edits back to the drawing. Column 0 is the changed flag and column 1 the text,
    ''' and each row's Tag holds the ObjectId of the MText created for it in PrcOcr_Click.
    ''' </summary>
    Private Sub ExiBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExiBtn.Click

        If SplGrd.RowCount > 0 Then

            Dim I As Integer
            Dim ChgCnt As Integer = 0

            ' Counts flagged rows first so the user is asked only when there is something to save.
            For I = 0 To SplGrd.RowCount - 1
                If SplGrd.Item(0, I).Value = True Then
                    ChgCnt += 1
                End If
            Next

            If ChgCnt > 0 Then

                If MsgBox("Save changes made in spelling grid?", MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then

                    Using Trx As Transaction = ActDbs.TransactionManager.StartTransaction

                        For I = 0 To SplGrd.RowCount - 1
                            If SplGrd.Item(0, I).Value = True Then
                                ' Row.Tag is stored as an ObjectId in PrcOcr_Click; the MText is
                                ' opened for write inside this transaction so the new Contents are
                                ' committed with it.
                                Dim MTx As MText = CType(CType(SplGrd.Rows(I).Tag, ObjectId).GetObject(OpenMode.ForWrite),
                                                         MText)
                                MTx.Contents = SplGrd.Item(1, I).Value.ToString
                                ' After saving, the red spelling mark and the changed flag are
                                ' cleared, so saving again does nothing unless the text is edited
                                ' once more.
                                SplGrd.Item(1, I).Style.ForeColor = Color.Black
                                SplGrd.Item(0, I).Value = False
                                SupExtEntity.Update(MTx)
                            End If
                        Next

                        Trx.Commit()

                    End Using

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick an image in the drawing instead of choosing its name. The form is hidden
    ''' during the prompt and shown again afterwards.
    ''' </summary>
    Private Sub ImgPik_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImgPik.Click

        FormHide(ActEdt, Me, False)

        Dim IphOptn As New PromptEntityOptions(vbLf & "DS> Select Image: ")
        IphOptn.SetRejectMessage(vbLf & "DS> Selection Error !")
        IphOptn.AddAllowedClass(GetType(RasterImage), True)

        Dim IphRslt As PromptEntityResult = ActEdt.GetEntity(IphOptn)

        If IphRslt.Status = PromptStatus.OK Then

            ' Only images loaded into ImgDic can be matched; picking any other image leaves the
            ' list selection unchanged.
            For Each KV As KeyValuePair(Of String, ObjectId) In ImgDic

                If IphRslt.ObjectId.Equals(KV.Value) Then

                    Using Trx As Transaction = ActDbs.TransactionManager.StartTransaction

                        Dim Ent As Entity = CType(IphRslt.ObjectId.GetObject(OpenMode.ForRead), Entity)
                        ' Setting Text selects the matching name in the image list, which is the
                        ' key PrcOcr_Click reads.
                        ImgLst.Text = KV.Key
                        Trx.Commit()

                        Exit For

                    End Using

                End If

            Next

        End If

        FormShow(ActEdt, Me, False)

    End Sub

    ''' <summary>
    ''' Keeps the chosen area mode under the ObjKey section, so MainForm_Load restores it the next
    ''' time the form opens.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "AreAll", AreAll.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "AreObj", AreObj.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "AreRec", AreRec.Checked)

    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Works because MainForm_Load sets KeyPreview, so the form sees Escape before the focused
        ' control does.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

#Region "Include Dynamic Download"

        ' The OCR engine is expected next to the program. ResExt stays False unless it is already
        ' there or a download and extraction both succeed, and the rest of Load depends on it.
        Dim ResExt As Boolean = File.Exists(My.Application.Info.DirectoryPath & "\tesseract.exe")

        If ResExt = False Then

            Select Case MsgBox("This will download additional files to your ZalvaVio program folder necessary for optical character recognition.   These files are 17.5mb zipped and require a (non firewalled) internet connection to download." & vbCrLf & vbCrLf & "Do you want to continue?", MsgBoxStyle.OkCancel, "Download OCR Support")
                Case MsgBoxResult.Ok

                    Dim FilLoc As String = "https://downloads.vendor.example/patches/zalvavio/tesseract.zip"
                    ' The archive always goes to one fixed name in the temp folder, and any
                    ' earlier copy is deleted first so the download starts from a clean file.
                    Dim NewFil As String = Path.GetTempPath & "tesseract.zip"
                    Try
                    File.Delete(NewFil)

                    Dim SrtTim As Date = Now
                    EchoString(ActEdt, "DS> Downloading OCR Support ... ", False)
                    ' Lets the command-line echo show before the blocking download begins.
                    GenSystem.DoEvents()
                    My.Computer.Network.DownloadFile(FilLoc, NewFil)
                    EchoString(ActEdt, "DS> Downloading OCR Support ... " & Now.Subtract(SrtTim).TotalSeconds.ToString("0.000 Seconds"), True)
                    GenSystem.DoEvents()

                    If File.Exists(NewFil) = True Then

                        SrtTim = Now
                        EchoString(ActEdt, "DS> Extracting OCR Support ... ", False)
                        GenSystem.DoEvents()
                        GenCompression.DecompressZip(NewFil, My.Application.Info.DirectoryPath)
                        File.Delete(NewFil)
                        EchoString(ActEdt, "DS> Extracting OCR Support ... " & Now.Subtract(SrtTim).TotalSeconds.ToString("0.000 Seconds"), True)
                        GenSystem.DoEvents()
                        ' Set only after extraction, so a failed download or a cancelled prompt
                        ' leaves the image list empty; MainForm_Shown then reports that there are
                        ' no images.
                        ResExt = True
                    End If
                    Catch ex As Exception
                        ' Any exception from the download, extraction or file deletion is only
                        ' shown to the user, and ResExt keeps its current value.
                        MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Download OCR Support")
                    End Try

            End Select

        End If

#End Region

        If ResExt = True Then

            ' The defaults select whole-image mode on first use, when no values are stored yet.
            Me.AreAll.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "AreAll", True)
            Me.AreObj.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "AreObj", False)
            Me.AreRec.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "AreRec", False)

            Dim FilLst As New List(Of TypedValue)
            ' Selects every entity whose DXF type is IMAGE in the current drawing.
            FilLst.Add(New TypedValue(CInt(DxfCode.Start), "IMAGE"))
            Dim FilSel As New SelectionFilter(FilLst.ToArray)
            Dim SelRes As PromptSelectionResult = ActEdt.SelectAll(FilSel)

            If SelRes.Status = PromptStatus.OK Then

                Using Trx As Transaction = ActDbs.TransactionManager.StartTransaction

                    For Each IphId As ObjectId In SelRes.Value.GetObjectIds

                        Dim Rox As RasterImage = CType(IphId.GetObject(OpenMode.ForRead), RasterImage)
                        Dim Rid As RasterImageDef = CType(Rox.ImageDefId.GetObject(OpenMode.ForRead), RasterImageDef)

                        ' Only images whose definition has a reference count of 1 are listed. They
                        ' are keyed by name, so Dictionary.Add raises an exception if two such
                        ' images share a name.
                        If ReferenceCount(Rid) = 1 Then
                            ImgDic.Add(Rox.Name, Rox.ObjectId)
                            ImgLst.Items.Add(Rox.Name)
                        End If

                    Next

                    Trx.Commit()

                End Using

            End If

            ' Turns on spell checking for SplBox, which PrcOcr_Click and SplTxt_MouseClick query
            ' one word at a time.
            SplBox.SpellCheck.IsEnabled = True

            Me.KeyPreview = True

        End If

    End Sub

    ''' <summary>
    ''' Runs after Load. With no eligible images the save button is disabled, and otherwise the
    ''' first image is selected so PrcOcr_Click always has a key to look up.
    ''' </summary>
    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        If ImgLst.Items.Count = 0 Then

            MsgBox("Current Drawing Contains No Images", MsgBoxStyle.Information, "RasterWorks")
            ExiBtn.Enabled = False

        Else

            ImgLst.SelectedIndex = 0

        End If

    End Sub

    ''' <summary>
    ''' In object mode the boundary comes from a picked entity. Only an entity that IsClosed accepts
    ''' updates UseBnd; any other pick leaves the earlier boundary in place.
    ''' </summary>
    Private Sub ObjPik_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjPik.Click

        FormHide(ActEdt, Me, False)

        Dim MaxOptn As New PromptEntityOptions(vbLf & "DS> Select Closed Linear Object: ")
        MaxOptn.SetRejectMessage(vbLf & "DS> Selection Error !")
        Dim MaxRslt As PromptEntityResult = ActEdt.GetEntity(MaxOptn)

        If MaxRslt.Status = PromptStatus.OK Then

            Using Trx As Transaction = ActDbs.TransactionManager.StartTransaction

                Dim ObjEnt As Entity = CType(MaxRslt.ObjectId.GetObject(OpenMode.ForRead), Entity)

                If IsClosed(ObjEnt) Then
                    UseBnd = Points(ObjEnt, 0.0)
                    If Me.AreObj.Checked Then Me.ExiBtn.Enabled = True
                End If

                Trx.Commit()

            End Using

        End If

        FormShow(ActEdt, Me, False)

    End Sub

    ''' <summary>
    ''' Runs OCR on the selected image or part of it, adds one MText per recognised line to model
    ''' space, and fills the spelling grid with one row per MText.
    ''' </summary>
    Private Sub PrcOcr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcOcr.Click

        ' Stays True for the whole run, so the grid and edit box updates made here never mark rows
        ' as changed.
        PrcAct = True

        SplGrd.Rows.Clear()

        Dim IphId As Object = ImgDic(ImgLst.Text)

        Using Trx As Transaction = ActDbs.TransactionManager.StartTransaction

            ' Model space is opened for write because new MText entities are appended to it in the
            ' loop below.
            Dim Bt As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
            Dim ImgRox As RasterImage = CType(IphId.GetObject(OpenMode.ForRead), RasterImage)
            Dim ImgRfid As RasterImageDef = CType(ImgRox.ImageDefId.GetObject(OpenMode.ForRead), RasterImageDef)

            EchoString(ActEdt, "DS> Detecting Image Characters  ... ", False)
            GenSystem.DoEvents()

            ' Fixed temp names, so each run overwrites the previous files. The OCR engine adds its
            ' own extension to OutFil, and the code reads it back as OutFil & ".html".
            Dim OutFil As String = Path.GetTempPath() & "tempfile"
            Dim TmpFil As String = Path.GetTempPath() & "tempfile.png"

            ' Whole-image mode copies the source file as is; the other two modes write only the
            ' chosen region to the same temp PNG.
            If AreAll.Checked Then

                File.Copy(ImgRfid.ActiveFileName, TmpFil, True)

            ElseIf AreObj.Checked Then

                SupExtRasterRef.SaveRegion(ImgRox, UseBnd, TmpFil)

            ElseIf AreRec.Checked Then

                SupExtRasterRef.SaveRegion(ImgRox, UseExt, TmpFil, False)

            End If

            Dim OcrPrc As New Process
            OcrPrc.StartInfo.UseShellExecute = False
            OcrPrc.StartInfo.RedirectStandardOutput = True
            OcrPrc.StartInfo.CreateNoWindow = True
            ' Arguments are the quoted input image, the quoted output base name and the hocr
            ' option, which makes the engine write its result as hOCR markup.
            OcrPrc.StartInfo.Arguments = GenStrings.InQuotes(TmpFil, """") & " " & GenStrings.InQuotes(OutFil, """") & " hocr"
            OcrPrc.StartInfo.FileName = My.Application.Info.DirectoryPath & "\tesseract.exe"
            OcrPrc.Start()
            ' Blocks until the engine exits, so the output file exists before it is read below.
            OcrPrc.WaitForExit()
            OcrPrc.Dispose()
            EchoString(ActEdt, "DS> Detecting Image Characters  ... Done.", True)
            GenSystem.DoEvents()

            Dim TxtIph As String = File.ReadAllText(OutFil & ".html", System.Text.Encoding.Default)
            ' Drops the first 165 characters of the engine output and keeps the rest, with line
            ' feeds turned into CR/LF, as the text that is loaded as XML.
            Dim TxtStg As String = TxtIph.Substring(165).Replace(vbLf, vbCrLf)
            File.WriteAllText(OutFil & ".xml", TxtStg, System.Text.Encoding.Default)

            Dim XmlDat As New XmlDocument()
            XmlDat.Load(OutFil & ".xml")
            XmlDat.Normalize()
            Dim XmlEle As XmlElement = XmlDat.DocumentElement
            Dim XmlSpc As New XmlNamespaceManager(XmlDat.NameTable)
            ' hOCR elements use the document's default namespace, so XPath needs a prefix bound to
            ' that URI; "body" is just the prefix name used in the query.
            XmlSpc.AddNamespace("body", XmlDat.DocumentElement.NamespaceURI)
            Dim NodCnt As Integer = 0

            For Each ElmNod As XmlNode In XmlEle.SelectNodes(".//body:div", XmlSpc)

                ' The first div matched is skipped; words are taken only from later divs.
                If NodCnt > 0 Then

                    ' ImgOcrType is a structure, so adding ImgChr to the list stores a copy and
                    ' reusing the variable for the next word does not change earlier entries.
                    Dim ImgChr As New ImgOcrType
                    ' Inside this loop the local ImgLst hides the form's image list control of the
                    ' same name.
                    Dim ImgLst As New List(Of ImgOcrType)

                    Dim StrPos As Integer = 0
                    ' Turns the quoted class and id attributes into single-quoted form so the
                    ' word-span search below matches them, and strips emphasis tags so they do not
                    ' end up in the word text.
                    Dim SrcStr As String = ElmNod.InnerXml.Replace("class=""", "class='").Replace(""" id=", "' id=")
                    SrcStr = SrcStr.Replace("<em>", "").Replace("</em>", "")
                    SrcStr = SrcStr.Replace("<strong>", "").Replace("</strong>", "")

                    While SrcStr.IndexOf("<span class", StrPos) > -1

                        StrPos = SrcStr.IndexOf("<span class='ocrx_word", StrPos)

                        If StrPos > -1 Then

                            Dim StrEnd As Integer = SrcStr.IndexOf("</span>", StrPos)
                            Dim StrSub As String = SrcStr.Substring(StrPos, StrEnd - StrPos).Replace(Chr(34), "")
                            ' Takes everything after "bbox " and turns the tag's closing ">" into
                            ' a space. Split on spaces, tokens 0–3 are the pixel corners and token
                            ' 4 is the word text.
                            Dim StrSlt As String = StrSub.Substring(StrSub.IndexOf("bbox ") + 5).Replace(">", " ")
                            Dim StrLst As List(Of String) = New List(Of String)(StrSlt.Split(Chr(32)))
                            ' WorldCoord maps image pixel positions onto the placed image, so
                            ' TopLft and BotRgt are drawing points; height and width are their
                            ' absolute differences.
                            ImgChr.TopLft = WorldCoord(ImgRox, New Point(CInt(StrLst.Item(0)), CInt(StrLst.Item(1))))
                            ImgChr.BotRgt = WorldCoord(ImgRox, New Point(CInt(StrLst.Item(2)), CInt(StrLst.Item(3))))
                            ImgChr.BoxHgt = Math.Abs(ImgChr.TopLft.Y - ImgChr.BotRgt.Y)
                            ImgChr.BoxWid = Math.Abs(ImgChr.BotRgt.X - ImgChr.TopLft.X)
                            ImgChr.TxtStr = StrLst.Item(4).Replace("&amp;", "&")
                            ImgChr.RotAng = 0.0

                            ImgLst.Add(ImgChr)
                            ' Moves past the closing span tag so the next search starts after this
                            ' word.
                            StrPos = StrEnd + 6

                        Else

                            Exit While

                        End If

                    End While

                    If ImgLst.Count > 0 Then

                        Dim SrcInd As Integer = 0
                        Dim ImgFrg As Double = 0.25
                        Dim ImgArr() As ImgOcrType = ImgLst.ToArray
                        ' The gap allowed between words is 1.75 times the first word's average
                        ' character width. For example, 40 units wide over 4 characters gives 10 ×
                        ' 1.75 = 17.5.
                        Dim ImgChk As Double = CDbl(ImgLst(0).BoxWid / ImgLst(0).TxtStr.Length) * 1.75

                        For I As Integer = 1 To ImgArr.Length - 1

                            If GenDouble.FuzzEqual(ImgArr(SrcInd).TopLft.Y, ImgArr(I).TopLft.Y, ImgFrg) Then

                                If GenDouble.FuzzEqual(GenDouble.Add(ImgArr(SrcInd).TopLft.X, ImgArr(SrcInd).BoxWid), ImgArr(I).TopLft.X, ImgChk) Then

                                    ' Example: a run at X = 100 with width 40 ends at 140. A word
                                    ' at X = 150 is within 17.5, so it is merged; if it ends at
                                    ' 190, the run's width becomes 90. The merged word's text is
                                    ' cleared so the IsValid check below skips it.
                                    ImgArr(SrcInd).TxtStr += " " & ImgLst(I).TxtStr
                                    ' The smallest height in the run becomes its text height, so
                                    ' one tall word does not enlarge the whole line.
                                    ImgArr(SrcInd).BoxHgt = Math.Min(ImgArr(SrcInd).BoxHgt, ImgArr(I).BoxHgt)
                                    ImgArr(SrcInd).BoxWid = ImgArr(I).BotRgt.X - ImgArr(SrcInd).TopLft.X
                                    ImgArr(I).TxtStr = ""

                                Else

                                    SrcInd = I

                                End If

                            Else

                                SrcInd = I

                            End If

                        Next

                        ImgLst = New List(Of ImgOcrType)(ImgArr)

                    End If

                    ' Entries emptied by merging fail IsValid and produce neither an MText nor a
                    ' grid row.
                    For Each InpChr As ImgOcrType In ImgLst

                        If GenStrings.IsValid(InpChr.TxtStr.Trim) Then

                            Dim ImgNew As New MText
                            ImgNew.SetDatabaseDefaults()
                            ' Top-left attachment places the text at the word box's top-left world
                            ' point, with the box height used as the text height.
                            ImgNew.Attachment = AttachmentPoint.TopLeft
                            ImgNew.Location = InpChr.TopLft
                            ImgNew.TextHeight = InpChr.BoxHgt
                            ImgNew.Contents = InpChr.TxtStr
                            Bt.AppendEntity(ImgNew)
                            Trx.AddNewlyCreatedDBObject(ImgNew, True)

                            Dim ErrStr As Boolean = False
                            Dim NewRow As Integer = SplGrd.Rows.Add(False, InpChr.TxtStr)
                            ' The tag ties this row to its MText, so ExiBtn_Click can write edits
                            ' back to the right entity.
                            SplGrd.Rows(NewRow).Tag = ImgNew.ObjectId

                            Dim SplLst As List(Of String) = GenStrings.ToList(InpChr.TxtStr, " ")

                            ' Each space-separated word is checked on its own at index 0; the
                            ' first error found marks the row red and ends the check.
                            For Each SplTmp As String In SplLst
                                SplBox.Text = SplTmp
                                If SplBox.GetSpellingError(0) IsNot Nothing Then
                                    ErrStr = True
                                    Exit For
                                End If
                            Next

                            If ErrStr Then
                                SplGrd.Item(1, NewRow).Style.ForeColor = Color.Red
                            End If

                        End If

                    Next

                End If

                NodCnt += 1

            Next

            ' The temp files are removed only after parsing finishes; an exception earlier in the
            ' method leaves them in place.
            File.Delete(OutFil & ".html")
            File.Delete(OutFil & ".xml")
            File.Delete(TmpFil)

            Trx.Commit()

        End Using

        PrcAct = False
        ' Image and area choices are locked after a run, and the spelling panel is enabled only if
        ' at least one text row was created.
        ImgFrm.Enabled = False
        AreFrm.Enabled = False
        SplFrm.Enabled = SplGrd.RowCount > 0
        ' Clearing the current cell leaves no row selected, so the edit box is not filled until
        ' the user picks a row.
        SplGrd.CurrentCell = Nothing
        ActEdt.Regen()

    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub SplGrd_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles SplGrd.CellEndEdit
    End Sub

    Private Sub SplGrd_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles SplGrd.RowEnter
    End Sub

    ''' <summary>
    ''' Copies the selected row's text into the edit box. PrcAct is raised around the assignment so
    ''' SplTxt_TextChanged does not flag the row.
    ''' </summary>
    Private Sub SplGrd_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplGrd.SelectionChanged

        If PrcAct = False AndAlso SplGrd.CurrentCell IsNot Nothing Then
            PrcAct = True
            SplTxt.Text = CStr(SplGrd.Item(1, SplGrd.CurrentCell.RowIndex).Value)
            PrcAct = False
        End If

    End Sub

    ''' <summary>
    ''' Clicking in the edit box takes the word that SelectWord returns, checks it alone, and lists
    ''' the spelling suggestions when it is misspelled.
    ''' </summary>
    Private Sub SplTxt_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SplTxt.MouseClick

        WrdLst.Items.Clear()

        Dim CurWrd As String = GenForms.SelectWord(SplTxt)
        SplBox.Text = CurWrd
        Dim CurErr As System.Windows.Controls.SpellingError = SplBox.GetSpellingError(0)

        If CurErr IsNot Nothing Then
            For Each CurSug As String In CurErr.Suggestions
                WrdLst.Items.Add(CurSug)
            Next
        End If

    End Sub

    ''' <summary>
    ''' A user edit flags the current row as changed and mirrors the text into column 1, which
    ''' ExiBtn_Click later saves.
    ''' </summary>
    Private Sub SplTxt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplTxt.TextChanged

        If PrcAct OrElse SplGrd.CurrentCell Is Nothing Then Exit Sub
        SplGrd.Item(0, SplGrd.CurrentCell.RowIndex).Value = True
        SplGrd.Item(1, SplGrd.CurrentCell.RowIndex).Value = SplTxt.Text

    End Sub

    Private Sub WrdLst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WrdLst.SelectedIndexChanged

        ' Replacing the selection changes SplTxt's text, so TextChanged flags the current row; the
        ' word is then selected again for further corrections.
        SplTxt.SelectedText = WrdLst.Text
        GenForms.SelectWord(SplTxt)

    End Sub

#End Region

#End Region

End Class
