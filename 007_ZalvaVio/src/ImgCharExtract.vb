Imports Bricscad.EditorInput
Imports DotNetSupp
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.IO
Imports System.Xml

Imports System.Windows.Controls

''' <summary>
''' Form that runs OCR on a raster image in the drawing and places each recognised line of words as
''' MText at its position on the image. It then lets the user correct that text in a spelling grid.
''' UseExt, UseBnd and ImgDic carry the user's choices from the pick handlers into PrcOcr_Click.
''' </summary>
Public Class ImgCharExtract
    ''' <summary>
    ''' Rectangle from the two corners picked in RecPik_Click; PrcOcr_Click reads it only when the
    ''' rectangle option is checked.
    ''' </summary>
    Private UseExt As Extents3d = Nothing
    ''' <summary>
    ''' Guard flag that is true while OCR runs or while SelectionChanged loads SplTxt, so
    ''' SplTxt_TextChanged does not mark grid rows as edited during those updates.
    ''' </summary>
    Private PrcAct As Boolean = False
    ''' <summary>
    ''' Key used both for the registry values and for the help topic.
    ''' </summary>
    Private ObjKey As String = "ImgOcrChr"
    ''' <summary>
    ''' Vertices of the closed object picked in ObjPik_Click; used as the crop boundary when the
    ''' object option is checked.
    ''' </summary>
    Private UseBnd As List(Of Point3d) = New List(Of Point3d)
    ''' <summary>
    ''' Maps each listed image name to its entity id; filled in MainForm_Load and read by
    ''' PrcOcr_Click and ImgPik_Click.
    ''' </summary>
    Private ImgDic As Dictionary(Of String, ObjectId) = New Dictionary(Of String, ObjectId)
    ''' <summary>
    ''' Hidden WPF text box with spell checking turned on in MainForm_Load; words are copied into it
    ''' one at a time so GetSpellingError(0) can test them.
    ''' </summary>
    Private SplBox As System.Windows.Controls.TextBox = New System.Windows.Controls.TextBox
    ''' <summary>
    ''' One word box from the OCR output in world coordinates; later, one merged run of words on a
    ''' line.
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
    ''' Only the pick button of the chosen area mode is enabled. PrcOcr is enabled at once only for
    ''' the whole-image mode; the other modes enable it after a successful pick.
    ''' </summary>
    Private Sub AreOptCheckedChanged(sender As Object, e As EventArgs) Handles _
            AreObj.CheckedChanged,
            AreRec.CheckedChanged,
            AreAll.CheckedChanged
        PrcOcr.Enabled = AreAll.Checked
        ObjPik.Enabled = AreObj.Checked
        RecPik.Enabled = AreRec.Checked
    End Sub
    ''' <summary>
    ''' Column 0 of SplGrd is the "changed" checkbox and column 1 the text. Each checked row's text
    ''' is written back to the MText whose id is stored in the row's Tag, inside one transaction.
    ''' </summary>
    Private Sub ExiBtn_Click(sender As Object, e As EventArgs) Handles ExiBtn.Click
        If SplGrd.RowCount > 0 Then
            Dim ChkCnt As Integer = 0
            For CntRow As Integer = 0 To SplGrd.RowCount - 1 Step 1
                If SplGrd.Item(0, CntRow).Value = True Then ChkCnt += 1
            Next
            If ChkCnt > 0 Then
                If MsgBox("Save changes made in spelling grid?", vbYesNo, Text) = vbYes Then
                    Using TmpTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        For CntRow As Integer = 0 To SplGrd.RowCount - 1 Step 1
                            If SplGrd.Item(0, CntRow).Value = True Then
                                Dim ObjIdn As ObjectId = SplGrd.Rows(CntRow).Tag
                                Dim MtxObj As MText = ObjIdn.GetObject(OpenMode.ForWrite)
                                MtxObj.Contents = SplGrd.Item(1, CntRow).Value.ToString
                                SplGrd.Item(1, CntRow).Style.ForeColor = Color.Black
                                ' Clearing the flag and the red colour marks the row as saved, so
                                ' a later save does not write it again.
                                SplGrd.Item(0, CntRow).Value = False
                                SupExtEntity.Update(MtxObj)
                            End If
                        Next
                        TmpTrn.Commit()
                    End Using
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Hides the form while the user picks an image on screen. If that image is one listed in
    ''' ImgDic, its name becomes the list selection; any other pick leaves the list unchanged.
    ''' </summary>
    Private Sub ImgPik_Click(sender As Object, e As EventArgs) Handles ImgPik.Click
        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
        Dim EntOpt As New PromptEntityOptions(Chr(10) & "DS> Select Image: ")
        EntOpt.SetRejectMessage(Chr(10) & "DS> Selection Error !")
        EntOpt.AddAllowedClass(GetType(RasterImage), True)
        Dim EntRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(EntOpt)
        If EntRes.Status = PromptStatus.OK Then
            For Each ListImg As KeyValuePair(Of String, ObjectId) In ImgDic
                If EntRes.ObjectId.Equals(ListImg.Value) Then
                    Using TmpTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        Dim EntIdn As Entity = EntRes.ObjectId.GetObject(OpenMode.ForRead)
                        ImgLst.Text = ListImg.Key
                        TmpTrn.Commit()
                    End Using
                    Exit For
                End If
            Next
        End If
        SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
    End Sub
    ''' <summary>
    ''' Saves the three area options so MainForm_Load can restore them next time.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "AreAll", AreAll.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "AreObj", AreObj.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "AreRec", AreRec.Checked)
    End Sub
    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    ''' <summary>
    ''' Ensures the OCR executable is in the program folder, offering a download if it is not. It
    ''' then lists the drawing's images. If the user declines or the download fails, no images are
    ''' listed, and MainForm_Shown then reports an empty drawing and disables OCR.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim FilOcr As Boolean = File.Exists(My.Application.Info.DirectoryPath & "\tesseract.exe")
        If FilOcr = False Then
            If MsgBox("This will download additional files to your ZalvaVio program folder necessary for optical character recognition.   These files are 17.5mb zipped and require a (non firewalled) internet connection to download." & vbNewLine &
                      vbNewLine &
                      "Do you want to continue?", vbOKCancel, "Download OCR Support") = vbOK Then
                Dim TrgUrl As String = "https://www.cadtools.example/patches/zalvavio/tesseract.zip"
                ' The zip goes to the system temp folder; any old copy is deleted first, and the
                ' zip is removed again after extraction.
                Dim TrgZip As String = Path.GetTempPath & "tesseract.zip"
                Try
                File.Delete(TrgZip)
                Dim BgnTim As Date = Now
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Downloading OCR Support ... ", False)
                GenSystem.DoEvents()
                My.Computer.Network.DownloadFile(TrgUrl, TrgZip)
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Downloading OCR Support ... " & Now.Subtract(BgnTim).TotalSeconds.ToString("0.000 Seconds"), True)
                GenSystem.DoEvents()
                If File.Exists(TrgZip) = True Then
                    BgnTim = Now
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Extracting OCR Support ... ", False)
                    GenSystem.DoEvents()
                    ' Extracts into the program folder, which is where PrcOcr_Click later starts
                    ' tesseract.exe.
                    GenCompression.DecompressZip(TrgZip, My.Application.Info.DirectoryPath)
                    File.Delete(TrgZip)
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Extracting OCR Support ... " & Now.Subtract(BgnTim).TotalSeconds.ToString("0.000 Seconds"), True)
                    GenSystem.DoEvents()
                    FilOcr = True
                End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Download OCR Support")
                End Try
            End If
        End If
        If FilOcr = True Then
            AreAll.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "AreAll", True)
            AreObj.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "AreObj", False)
            AreRec.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "AreRec", False)
            ' Filter on DXF entity type "IMAGE" so SelectAll returns only raster images from the
            ' whole drawing.
            Dim TrgFil As TypedValue() = New TypedValue() {New TypedValue(DxfCode.Start, "IMAGE")}
            Dim TrgFlt As SelectionFilter = New SelectionFilter(TrgFil)
            Dim TrgRes As PromptSelectionResult = SupExtEditor.ActEdt.SelectAll(TrgFlt)
            If TrgRes.Status = PromptStatus.OK Then
                Using TmpTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    For Each TmpId As ObjectId In TrgRes.Value.GetObjectIds
                        Dim RstObj As RasterImage = TmpId.GetObject(OpenMode.ForRead)
                        Dim RefObj As RasterImageDef = RstObj.ImageDefId.GetObject(OpenMode.ForRead)
                        ' Only images whose definition has a reference count of 1 are offered.
                        ' Each name is both the dictionary key and the list entry, so selecting a
                        ' list entry finds its id.
                        If SupExtRasterDef.ReferenceCount(RefObj) = 1 Then
                            ImgDic.Add(RstObj.Name, RstObj.ObjectId)
                            ImgLst.Items.Add(RstObj.Name)
                        End If
                    Next
                    TmpTrn.Commit()
                End Using
            End If
            SplBox.SpellCheck.IsEnabled = True
            Me.KeyPreview = True
        End If
    End Sub
    Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The first image is preselected so PrcOcr_Click always has a name to look up in ImgDic.
        If ImgLst.Items.Count = 0 Then
            MsgBox("Current Drawing Contains No Images", vbOKOnly + vbInformation, "RasterWorks")
            PrcOcr.Enabled = False
        Else
            ImgLst.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Stores the vertices of a picked entity as the crop boundary, but only if
    ''' SupExtEntity.IsClosed accepts it. Any other pick leaves UseBnd and the button state
    ''' unchanged.
    ''' </summary>
    Private Sub ObjPik_Click(sender As Object, e As EventArgs) Handles ObjPik.Click
        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
        Dim EntOpt As New PromptEntityOptions(Chr(10) & "DS> Select Closed Linear Object: ")
        EntOpt.SetRejectMessage(Chr(10) & "DS> Selection Error !")
        Dim EntRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(EntOpt)
        If EntRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Using TmpTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                Dim EntIdn As Entity = EntRes.ObjectId.GetObject(OpenMode.ForRead)
                If SupExtEntity.IsClosed(EntIdn) Then
                    UseBnd = SupExtEntity.Points(EntIdn, 0)
                    If AreObj.Checked Then PrcOcr.Enabled = True
                End If
                TmpTrn.Commit()
            End Using
        End If
        SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
    End Sub

    ''' <summary>
    ''' Writes the chosen image area to a temp PNG and runs the OCR tool with hOCR output. It then
    ''' parses each word's pixel box, merges nearby words on a line, and adds one MText per run to
    ''' model space. Each run also gets a spelling-grid row that is coloured red if any of its words
    ''' fails the spell check.
    ''' </summary>
    Private Sub PrcOcr_Click(sender As Object, e As EventArgs) Handles PrcOcr.Click
        ' Set for the whole run so rows added to SplGrd do not load SplTxt through
        ' SelectionChanged.
        PrcAct = True
        SplGrd.Rows.Clear()
        Dim RstId As Object = ImgDic.Item(ImgLst.Text)
        Using TmpTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim MdlSpc As BlockTableRecord = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
            Dim RstObj As RasterImage = RstId.GetObject(OpenMode.ForRead)
            Dim RefObj As RasterImageDef = RstObj.ImageDefId.GetObject(OpenMode.ForRead)
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Detecting Image Characters  ... ", False)
            GenSystem.DoEvents()
            ' TmpFil has no extension: it is the output base name passed to the tool, and the
            ' .html and .xml files are derived from it.
            Dim TmpFil As String = Path.GetTempPath & "tempfile"
            Dim TmpRst As String = Path.GetTempPath & "tempfile.png"
            ' Whole image: the source file is copied as is. Object or rectangle:
            ' SupExtRasterRef.SaveRegion is given the image, the boundary and the same temp path.
            If AreAll.Checked Then
                File.Copy(RefObj.ActiveFileName, TmpRst, True)
            ElseIf AreObj.Checked Then
                SupExtRasterRef.SaveRegion(RstObj, UseBnd, TmpRst)
            ElseIf AreRec.Checked Then
                SupExtRasterRef.SaveRegion(RstObj, UseExt, TmpRst, False)
            End If

            Dim ProEmb As New Process
            ProEmb.StartInfo.UseShellExecute = False
            ProEmb.StartInfo.RedirectStandardOutput = True
            ProEmb.StartInfo.CreateNoWindow = True
            ' Arguments are the quoted input PNG, the quoted output base name and "hocr". The call
            ' blocks until the process exits, so the output file is present before it is read.
            ProEmb.StartInfo.Arguments = GenStrings.InQuotes(TmpRst, """") & " " & GenStrings.InQuotes(TmpFil, """") & " hocr"
            ProEmb.StartInfo.FileName = My.Application.Info.DirectoryPath & "\tesseract.exe"
            ProEmb.Start()
            ProEmb.WaitForExit()
            ProEmb.Dispose()
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Detecting Image Characters  ... Done.", True)
            GenSystem.DoEvents()
            ' The text after its first 165 characters is kept, and its LF line ends are changed to
            ' CRLF. It is saved as .xml so XmlDocument can load it.
            Dim OcrFil As String = File.ReadAllText(TmpFil & ".html", System.Text.Encoding.Default).Substring(165).Replace(vbLf, vbCrLf)
            File.WriteAllText(TmpFil & ".xml", OcrFil, System.Text.Encoding.Default)
            Dim XmlDoc As New XmlDocument
            ' With no resolver, loading does not fetch external resources referenced by the file.
            XmlDoc.XmlResolver = Nothing
            XmlDoc.Load(TmpFil & ".xml")
            XmlDoc.Normalize()
            Dim RotDoc As XmlElement = XmlDoc.DocumentElement
            Dim XmlNam As New XmlNamespaceManager(XmlDoc.NameTable)
            ' The XPath prefix "body" is bound to the root element's namespace; without it,
            ' .//body:div would not match namespaced div elements.
            XmlNam.AddNamespace("body", XmlDoc.DocumentElement.NamespaceURI)
            Dim ParSel As Integer = 0
            Dim OcrSel As XmlNodeList = RotDoc.SelectNodes(".//body:div", XmlNam)
            For Each NodSel As XmlNode In OcrSel
                ' The first div is skipped; words are collected from each later div.
                If ParSel > 0 Then
                    Dim RstPnt As ImgOcrType = Nothing
                    Dim RstLst As New List(Of ImgOcrType)
                    Dim LayPos As Integer = 0
                    ' Class attribute quotes become single quotes so the search for "<span
                    ' class='ocrx_word" matches. Emphasis tags are removed so they do not break
                    ' the text between the span and its closing tag.
                    Dim OcrStr As String = NodSel.InnerXml.Replace("class=""", "class='").Replace(""" id=", "' id=")
                    OcrStr = OcrStr.Replace("<em>", "").Replace("</em>", "")
                    OcrStr = OcrStr.Replace("<strong>", "").Replace("</strong>", "")
                    ' The loop runs while any span remains past LayPos. If none of the remaining
                    ' spans is a word span, IndexOf returns -1 and the loop ends.
                    While OcrStr.IndexOf("<span class", LayPos) > -1
                        LayPos = OcrStr.IndexOf("<span class='ocrx_word", LayPos)
                        If LayPos > -1 Then
                            Dim TxtEnd As Integer = OcrStr.IndexOf("</span>", LayPos)
                            Dim OcrTxt As String = OcrStr.Substring(LayPos, TxtEnd - LayPos).Replace("""", "")
                            ' Quotes are stripped and ">" becomes a space, then the text after
                            ' "bbox " is split on spaces. Items 0–3 are read as the two pixel
                            ' corners and item 4 as the word.
                            Dim WinSiz As String = OcrTxt.Substring(OcrTxt.IndexOf("bbox ") + 5).Replace(">", " ")
                            Dim SplLst As New List(Of String)(WinSiz.Split(" "c))
                            ' Both pixel corners are mapped to world points. Height and width are
                            ' the absolute differences, so they stay positive whichever way the
                            ' image is oriented.
                            RstPnt.TopLft = SupExtRasterRef.WorldCoord(RstObj, New System.Drawing.Point(SplLst.Item(0), SplLst.Item(1)))
                            RstPnt.BotRgt = SupExtRasterRef.WorldCoord(RstObj, New System.Drawing.Point(SplLst.Item(2), SplLst.Item(3)))
                            RstPnt.BoxHgt = Math.Abs(RstPnt.TopLft.Y - RstPnt.BotRgt.Y)
                            RstPnt.BoxWid = Math.Abs(RstPnt.BotRgt.X - RstPnt.TopLft.X)
                            ' The HTML entity for ampersand is turned back into a plain "&".
                            RstPnt.TxtStr = SplLst.Item(4).Replace("&amp;", "&")
                            RstPnt.RotAng = 0
                            RstLst.Add(RstPnt)
                            ' Moves the search to this word's closing tag, so the next IndexOf
                            ' finds a later span.
                            LayPos = TxtEnd + 6
                        Else
                            Exit While
                        End If
                    End While
                    If RstLst.Count > 0 Then
                        Dim BxsPos As Integer = 0
                        Dim WrdYps As Double = 0.25
                        Dim RstChr() As ImgOcrType = RstLst.ToArray
                        ' Horizontal gap tolerance: the first word's width per character times
                        ' 1.75. For a first word 10 units wide with 5 letters, the tolerance is
                        ' 10/5*1.75 = 3.5.
                        Dim WrdXps As Double = RstLst(0).BoxWid / RstLst(0).TxtStr.Length * 1.75
                        For BxsCnt As Integer = 1 To RstChr.Length - 1 Step 1
                            ' BxsPos is the current anchor word. A later word joins it when its
                            ' top Y is within 0.25 of the anchor's and its left X is within WrdXps
                            ' of the anchor's right edge (left X plus width). Otherwise that word
                            ' becomes the new anchor.
                            If GenDouble.FuzzEqual(RstChr(BxsPos).TopLft.Y, RstChr(BxsCnt).TopLft.Y, WrdYps) Then
                                If GenDouble.FuzzEqual(GenDouble.Add(RstChr(BxsPos).TopLft.X, RstChr(BxsPos).BoxWid), RstChr(BxsCnt).TopLft.X, WrdXps) Then
                                    ' The appended text is read from RstLst, which still holds
                                    ' each word's own text. The anchor keeps the smaller height
                                    ' and widens to the joined word's right edge. The joined
                                    ' word's text is blanked so it is later skipped.
                                    RstChr(BxsPos).TxtStr &= " " & RstLst(BxsCnt).TxtStr
                                    RstChr(BxsPos).BoxHgt = Math.Min(RstChr(BxsPos).BoxHgt, RstChr(BxsCnt).BoxHgt)
                                    RstChr(BxsPos).BoxWid = RstChr(BxsCnt).BotRgt.X - RstChr(BxsPos).TopLft.X
                                    RstChr(BxsCnt).TxtStr = ""
                                Else
                                    BxsPos = BxsCnt
                                End If
                            Else
                                BxsPos = BxsCnt
                            End If
                        Next
                        ' The list is rebuilt from the array because the merges were made to the
                        ' array copies.
                        RstLst = New List(Of ImgOcrType)(RstChr)
                    End If
                    For Each RstPnt In RstLst
                        ' Blank runs left by merging are skipped here, so only anchors produce
                        ' MText.
                        If GenStrings.IsValid(RstPnt.TxtStr.Trim) Then
                            Dim MtxItm As New MText
                            MtxItm.SetDatabaseDefaults()
                            ' Top-left attachment puts the text's top-left corner at the box's
                            ' top-left world point, with the box height as text height.
                            MtxItm.Attachment = AttachmentPoint.TopLeft
                            MtxItm.Location = RstPnt.TopLft
                            MtxItm.TextHeight = RstPnt.BoxHgt
                            MtxItm.Contents = RstPnt.TxtStr
                            MdlSpc.AppendEntity(MtxItm)
                            TmpTrn.AddNewlyCreatedDBObject(MtxItm, True)
                            Dim OcrErr As Boolean = False
                            ' The new row starts unchecked. Its Tag holds the MText id so
                            ' ExiBtn_Click can write edits back to the right object.
                            Dim SplNdx As Integer = SplGrd.Rows.Add(False, RstPnt.TxtStr)
                            SplGrd.Rows(SplNdx).Tag = MtxItm.ObjectId
                            ' Each space-separated word is put in SplBox by itself and checked
                            ' from index 0. The first misspelt word marks the row and stops the
                            ' check.
                            For Each SplStr As String In GenStrings.ToList(RstPnt.TxtStr, " ")
                                SplBox.Text = SplStr
                                If SplBox.GetSpellingError(0) IsNot Nothing Then
                                    OcrErr = True
                                    Exit For
                                End If
                            Next
                            If OcrErr Then SplGrd.Item(1, SplNdx).Style.ForeColor = Color.Red
                        End If
                    Next
                End If

                ParSel += 1
            Next

            ' The temp HTML, XML and PNG files are removed before the commit; the MText objects
            ' remain in the drawing.
            File.Delete(TmpFil & ".html")
            File.Delete(TmpFil & ".xml")
            File.Delete(TmpRst)

            TmpTrn.Commit()
        End Using
        PrcAct = False
        ' After a run the image and area choices are locked, and the spelling frame is usable only
        ' if rows were added.
        ImgFrm.Enabled = False
        AreFrm.Enabled = False
        SplFrm.Enabled = SplGrd.RowCount > 0
        ' Clearing the current cell leaves no row loaded into SplTxt until the user picks one.
        SplGrd.CurrentCell = Nothing
        SupExtEditor.ActEdt.Regen()
    End Sub

    ''' <summary>
    ''' Builds UseExt from the two picked corners; if either prompt is cancelled, UseExt and the
    ''' button state stay as they were.
    ''' </summary>
    Private Sub RecPik_Click(sender As Object, e As EventArgs) Handles RecPik.Click
        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
        Dim TmpOpt As PromptPointOptions = New PromptPointOptions(Chr(13) & Chr(10) & "DS> First Corner): ")
        Dim RetPnt As PromptPointResult = SupExtEditor.ActEdt.GetPoint(TmpOpt)
        If RetPnt.Status = Bricscad.EditorInput.PromptStatus.OK Then
            Dim CrnOpt As PromptCornerOptions = New PromptCornerOptions(Chr(13) & Chr(10) & "DS> Other Corner): ", RetPnt.Value)
            Dim CrnRes As PromptPointResult = SupExtEditor.ActEdt.GetCorner(CrnOpt)
            If CrnRes.Status = Bricscad.EditorInput.PromptStatus.OK Then
                UseExt = New Extents3d(RetPnt.Value, RetPnt.Value)
                UseExt.AddPoint(RetPnt.Value)
                UseExt.AddPoint(CrnRes.Value)
                If AreRec.Checked Then PrcOcr.Enabled = True
            End If
        End If
        SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
    End Sub
    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub
    Private Sub SplGrd_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles SplGrd.CellEndEdit

    End Sub

    Private Sub SplGrd_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles SplGrd.RowEnter

    End Sub

    ''' <summary>
    ''' Loads the chosen row's text into SplTxt. PrcAct is held true during the assignment so the
    ''' resulting TextChanged does not mark the row as edited.
    ''' </summary>
    Private Sub SplGrd_SelectionChanged(sender As Object, e As EventArgs) Handles SplGrd.SelectionChanged
        If PrcAct = False AndAlso SplGrd.CurrentCell IsNot Nothing Then
            PrcAct = True
            SplTxt.Text = SplGrd.Item(1, SplGrd.CurrentCell.RowIndex).Value
            PrcAct = False
        End If
    End Sub

    ''' <summary>
    ''' Takes the word at the click position via GenForms.SelectWord and fills WrdLst with the spell
    ''' checker's suggestions. It stays empty if the word passes.
    ''' </summary>
    Private Sub SplTxt_MouseClick(sender As Object, e As MouseEventArgs) Handles SplTxt.MouseClick
        WrdLst.Items.Clear()
        Dim SplStr As String = GenForms.SelectWord(SplTxt)
        SplBox.Text = SplStr
        Dim SplSql As SpellingError = SplBox.GetSpellingError(0)
        If SplSql IsNot Nothing Then
            For Each SplStp As String In SplSql.Suggestions
                WrdLst.Items.Add(SplStp)
            Next
        End If
    End Sub

    ''' <summary>
    ''' A user edit in SplTxt checks the current row's changed box and copies the text into it.
    ''' ExiBtn_Click later saves those rows.
    ''' </summary>
    Private Sub SplTxt_TextChanged(sender As Object, e As EventArgs) Handles SplTxt.TextChanged
        If PrcAct OrElse SplGrd.CurrentCell Is Nothing Then Exit Sub
        SplGrd.Item(0, SplGrd.CurrentCell.RowIndex).Value = True
        SplGrd.Item(1, SplGrd.CurrentCell.RowIndex).Value = SplTxt.Text
    End Sub

    ''' <summary>
    ''' Replaces the selected text in SplTxt with the chosen suggestion, which also marks the row as
    ''' edited through TextChanged. It then reselects the word at the caret.
    ''' </summary>
    Private Sub WrdLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles WrdLst.SelectedIndexChanged
        SplTxt.SelectedText = WrdLst.Text
        GenForms.SelectWord(SplTxt)
    End Sub
End Class
