Imports System.Xml
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
#If nanoCAD Then
Imports HostMgd.ApplicationServices
Imports HostMgd.EditorInput
#Else
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
#End If

''' <summary>
''' Lets the user pick a raster image in the drawing and run the tesseract executable on the whole
''' image, on a region bounded by a picked closed object, or on a picked rectangle. The recognized
''' words become MText placed over the image in model space. Load makes sure tesseract.exe exists,
''' offering to download and unzip it if not, then restores the area option from the registry and
''' fills ImgDic and the image list. The pick handlers store a region in UseBnd or UseExt, and
''' PrcOcr_Click reads whichever one matches the checked area option. Each created MText gets a row
''' in SplGrd whose Tag holds its ObjectId, so edits made in SplTxt can later be written back by
''' ExiBtn.
''' </summary>
Public Class ImgCharExtract

    ''' <summary>
    ''' One recognized word or merged phrase. The corners are hOCR pixel coordinates mapped through
    ''' WorldCoord, and BoxHgt and BoxWid are the absolute differences between them. RotAng is set
    ''' to 0 and not read again.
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
    ''' Rectangle from RecPik, rebuilt on every pick so only the last two corners count; used only
    ''' when AreRec is checked.
    ''' </summary>
    Dim UseExt As New Extents3d
    ''' <summary>
    ''' While True, SplTxt_TextChanged and SplGrd_SelectionChanged do nothing, so filling the grid
    ''' or loading SplTxt from code does not mark a row as edited.
    ''' </summary>
    Dim PrcAct As Boolean = False
    ''' <summary>
    ''' Serves both as the registry section for the area options and as the help topic.
    ''' </summary>
    Dim ObjKey As String = "ImgOcrChr"
    ''' <summary>
    ''' Vertices of the closed object from ObjPik, used as the clip boundary when AreObj is checked.
    ''' </summary>
    Dim UseBnd As New List(Of Point3d)
    ''' <summary>
    ''' Image name to ObjectId, filled in Load; Dictionary.Add throws if two listed images share a
    ''' name.
    ''' </summary>
    Dim ImgDic As New Dictionary(Of String, ObjectId)
    ''' <summary>
    ''' Never shown; it serves only as a spell-check engine. Text is assigned to it and
    ''' GetSpellingError(0) asks for an error at the first character.
    ''' </summary>
    Dim SplBox As New System.Windows.Controls.TextBox

#Region "Form Events"

    ''' <summary>
    ''' Each pick button is usable only with its own option. ExiBtn is enabled directly for the
    ''' whole-image option, but for the other two only by the pick handlers once a region exists.
    ''' </summary>
    Private Sub AreOptCheckedChanged(sender As Object, e As EventArgs) _
    Handles AreRec.CheckedChanged, AreObj.CheckedChanged, AreAll.CheckedChanged

        ExiBtn.Enabled = AreAll.Checked
        ObjPik.Enabled = AreObj.Checked
        RecPik.Enabled = AreRec.Checked

    End Sub

    Private Sub ExiBtn_Click(sender As Object, e As EventArgs) Handles ExiBtn.Click

        ' Counts rows whose column 0 checkbox was set by SplTxt_TextChanged, so the save prompt
        ' appears only when something was edited.
        Dim IdxCnt As Integer

        If SplGrd.RowCount > 0 Then

            IdxCnt = 0
            For Idx = 0 To SplGrd.RowCount - 1
                If SplGrd(0, Idx).Value = True Then
                    IdxCnt += 1
                End If
            Next

            If IdxCnt > 0 Then

                If MsgBox("Save changes made in spelling grid?", MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                    ' All marked rows are saved in one transaction. Each row's Tag holds the
                    ' ObjectId of the MText made in PrcOcr_Click. After saving, a row is reset to
                    ' black and unchecked so a later save skips it. Declining leaves the checks in
                    ' place.
                    Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                        For Idx = 0 To SplGrd.RowCount - 1
                            If SplGrd(0, Idx).Value = True Then
                                Dim ActObj As ObjectId = SplGrd.Rows(Idx).Tag
                                Dim ActMtx As MText = ActObj.GetObject(OpenMode.ForWrite)
                                ActMtx.Contents = SplGrd(1, Idx).Value.ToString
                                SplGrd(1, Idx).Style.ForeColor = Color.Black
                                SplGrd(0, Idx).Value = False
                                SupGenEntity.Update(ActMtx)
                            End If
                        Next
                        ActTrn.Commit()
                    End Using
                End If

            End If

        End If

    End Sub

    Private Sub ImgPik_Click(sender As Object, e As EventArgs) Handles ImgPik.Click

        ' The form is hidden while the user picks in the drawing and shown again at the end,
        ' whatever the result.
        FormHide(ActEdt, Me, False)

        Dim ObjOpt As New PromptEntityOptions(vbLf & "DS> Select Image: ")
        ObjOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
#If nanoCAD Then
        ObjOpt.AddAllowedClass(GetType(RasterImage), True)
#Else
        ObjOpt.AddAllowedClass(GetType(RasterImage), True)
#End If
        Dim ObjRes As PromptEntityResult = ActEdt.GetEntity(ObjOpt)

        If ObjRes.Status = PromptStatus.OK Then

            ' The picked image is matched against ImgDic, so only images listed at load can be
            ' chosen this way. Any other pick leaves ImgLst unchanged.
            For Each KeyPair As KeyValuePair(Of String, ObjectId) In ImgDic

                If ObjRes.ObjectId.Equals(KeyPair.Value) Then
                    Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                        Dim ActObj As Entity = ObjRes.ObjectId.GetObject(OpenMode.ForRead)
                        ImgLst.Text = KeyPair.Key
                        ActTrn.Commit()
                        Exit For
                    End Using
                End If

            Next KeyPair

        End If

        FormShow(ActEdt, Me, False)

    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) _
    Handles Me.FormClosing

        ' Stores the area options under ObjKey so Load can restore them next time.
        RegPutValue("ZalvaVio", ObjKey, "AreAll", AreAll.Checked)
        RegPutValue("ZalvaVio", ObjKey, "AreObj", AreObj.Checked)
        RegPutValue("ZalvaVio", ObjKey, "AreRec", AreRec.Checked)

    End Sub

    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then Me.Close()

    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim DidDwn As Boolean

        ' OCR is available only if tesseract.exe sits in the program folder. If the user cancels
        ' or the download fails, DidDwn stays False and no images are listed, so Shown reports
        ' none.
        DidDwn = IO.File.Exists(My.Application.Info.DirectoryPath & "\tesseract.exe")

        If DidDwn = False Then

            Dim DlgRes As MsgBoxResult = MsgBox("This will download additional files to your" _
                    & " ZalvaVio program folder necessary for optical character recognition." _
                    & "   These files are 17.5mb zipped and require a (non firewalled)" _
                    & " internet connection to download." + vbCrLf _
                    & vbCrLf & "Do you want to continue?", MsgBoxStyle.OkCancel, "Download OCR Support")

            If DlgRes = MsgBoxResult.Ok Then

                Dim TemUrl As String = "https://www.vendor.example/patches/zalvavio/" + "tesseract.zip"
                Dim TemFil As String = IO.Path.GetTempPath + "tesseract.zip"
                Dim CurTim As Date
                Dim TimSpn As TimeSpan

                Try
                ' Removes any leftover zip so the File.Exists check below reflects this download.
                ' Any exception during download or extraction is shown in a message box and leaves
                ' DidDwn False.
                IO.File.Delete(TemFil)

                CurTim = Now
                EchoString(ActEdt, "DS> Downloading OCR Support ... ", False)
                DoEvents()
                My.Computer.Network.DownloadFile(TemUrl, TemFil)
                TimSpn = Now.Subtract(CurTim)
                ' Elapsed time is formatted with three decimals; 2.5 seconds shows as "2.500
                ' Seconds".
                EchoString(ActEdt, "DS> Downloading OCR Support ... " & TimSpn.TotalSeconds.ToString("0.000 Seconds"), True)
                DoEvents()

                If IO.File.Exists(TemFil) Then

                    CurTim = Now
                    EchoString(ActEdt, "DS> Extracting OCR Support ... ", False)
                    DoEvents()
                    DecompressZip(TemFil, My.Application.Info.DirectoryPath)
                    IO.File.Delete(TemFil)
                    TimSpn = Now.Subtract(CurTim)
                    EchoString(ActEdt, "DS> Extracting OCR Support ... " & TimSpn.TotalSeconds.ToString("0.000 Seconds"), True)
                    DoEvents()

                    DidDwn = True

                End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Download OCR Support")
                End Try

            End If

        End If

        If DidDwn = True Then

            AreAll.Checked = RegGetValue("ZalvaVio", ObjKey, "AreAll", True)
            AreObj.Checked = RegGetValue("ZalvaVio", ObjKey, "AreObj", False)
            AreRec.Checked = RegGetValue("ZalvaVio", ObjKey, "AreRec", False)

            ' Selects every IMAGE entity in the drawing. An image is listed only when
            ' ReferenceCount of its definition is 1.
            Dim TypVals As New List(Of TypedValue)
            TypVals.Add(New TypedValue(DxfCode.Start, "IMAGE"))

            Dim ObjFlt As New Bricscad.EditorInput.SelectionFilter(TypVals.ToArray)
            Dim ObjSel As PromptSelectionResult = ActEdt.SelectAll(ObjFlt)

            If ObjSel.Status = PromptStatus.OK Then

                Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each ActOid In ObjSel.Value.GetObjectIds
                        Dim ActImg As RasterImage = ActOid.GetObject(OpenMode.ForRead)
                        Dim ActRid As RasterImageDef = ActImg.ImageDefId.GetObject(OpenMode.ForRead)
                        If ReferenceCount(ActRid) = 1 Then
                            ImgDic.Add(ActImg.Name, ActImg.ObjectId)
                            ImgLst.Items.Add(ActImg.Name)
                        End If
                    Next
                    ActTrn.Commit()
                End Using

            End If

            ' Spell checking must be on for SplBox.GetSpellingError to report errors. KeyPreview
            ' lets the form see Escape before the focused control does.
            SplBox.SpellCheck.IsEnabled = True
            Me.KeyPreview = True

        End If

    End Sub

    Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If ImgLst.Items.Count = 0 Then
            MsgBox("Current Drawing Contains No Images", MsgBoxStyle.Information, "RasterWorks")
            ExiBtn.Enabled = False
        Else
            ImgLst.SelectedIndex = 0
        End If

    End Sub

    Private Sub ObjPik_Click(sender As Object, e As EventArgs) Handles ObjPik.Click

        FormHide(ActEdt, Me, False)

        Dim ObjOpt As New PromptEntityOptions(vbLf & "DS> Select Closed Linear Object: ")
        ObjOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
        Dim ObjRes As PromptEntityResult = ActEdt.GetEntity(ObjOpt)

        If ObjRes.Status = PromptStatus.OK Then
            Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim ActObj As Entity = ObjRes.ObjectId.GetObject(OpenMode.ForRead)
                ' Only objects accepted by IsClosed are used, and Points(ActObj, 0) supplies the
                ' boundary. A pick that fails the check leaves UseBnd as it was.
                If IsClosed(ActObj) Then
                    UseBnd = Points(ActObj, 0)
                    If AreObj.Checked Then ExiBtn.Enabled = True
                End If
                ActTrn.Commit()
            End Using
        End If

        FormShow(ActEdt, Me, False)

    End Sub

    Private Sub PrcOcr_Click(sender As Object, e As EventArgs) Handles PrcOcr.Click

        ' PrcAct stays True for the whole run, so adding rows and cells below does not fire the
        ' editing handlers.
        PrcAct = True
        SplGrd.Rows.Clear()

        ' Item throws if ImgLst.Text is not a key of ImgDic.
        Dim ActOid As Object = ImgDic.Item(ImgLst.Text)

        Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim ActSpc As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
            Dim ActImg As RasterImage = ActOid.GetObject(OpenMode.ForRead)
            Dim ActRid As RasterImageDef = ActImg.ImageDefId.GetObject(OpenMode.ForRead)

            EchoString(ActEdt, "DS> Detecting Image Characters  ... ", False)
            DoEvents()

            ' Tesseract is run as "image outbase hocr", and its output is read from TemFil plus
            ' ".html". WaitForExit blocks the form until it finishes.
            Dim TemFil As String = IO.Path.GetTempPath + "tempfile"
            Dim ImgFil As String = IO.Path.GetTempPath + "tempfile.png"
            ' The whole-image option copies the definition's file. The other options have
            ' SaveRegion write the clipped part as a PNG. If no option is checked, no image is
            ' written.
            If AreAll.Checked Then
                IO.File.Copy(ActRid.ActiveFileName, ImgFil, True)
            ElseIf AreObj.Checked Then
                SaveRegion(ActImg, UseBnd, ImgFil)
            ElseIf AreRec.Checked Then
                SaveRegion(ActImg, UseExt, ImgFil, False)
            End If

            Dim ActPss As New System.Diagnostics.Process
            ActPss.StartInfo.UseShellExecute = False
            ActPss.StartInfo.RedirectStandardOutput = True
            ActPss.StartInfo.CreateNoWindow = True
            ActPss.StartInfo.Arguments = InQuotes(ImgFil, Chr(34)) & " " _
                & InQuotes(TemFil, Chr(34)) & " " & "hocr"
            ActPss.StartInfo.FileName = My.Application.Info.DirectoryPath & "\tesseract.exe"
            ActPss.Start()
            ActPss.WaitForExit()
            ActPss.Dispose()

            EchoString(ActEdt, "DS> Detecting Image Characters  ... Done.", True)
            DoEvents()

            Dim FilTxt As String
            FilTxt = IO.File.ReadAllText(TemFil & ".html", System.Text.Encoding.Default)
            ' The first 165 characters are dropped and the rest is saved as .xml and parsed.
            ' XmlResolver is Nothing, so loading does not resolve external resources.
            Dim XmlStr As String = FilTxt.Substring(165)
            XmlStr = XmlStr.Replace(vbLf, vbCrLf)
            IO.File.WriteAllText(TemFil & ".xml", XmlStr, System.Text.Encoding.Default)

            Dim XmlDoc As New XmlDocument()
            XmlDoc.XmlResolver = Nothing
            XmlDoc.Load(TemFil & ".xml")
            XmlDoc.Normalize()
            Dim XmlRot As XmlElement = XmlDoc.DocumentElement
            Dim XmlMgr As New Xml.XmlNamespaceManager(XmlDoc.NameTable)
            ' The root's namespace is bound to the prefix "body" so the XPath ".//body:div"
            ' matches div elements at any depth.
            XmlMgr.AddNamespace("body", XmlDoc.DocumentElement.NamespaceURI)

            Dim ActCnt As Integer = 0
            Dim XmlCol As XmlNodeList = XmlRot.SelectNodes(".//body:div", XmlMgr)
            For Each XmlNod As XmlNode In XmlCol

                ' The first matched div (ActCnt 0) is skipped; words are taken from each later
                ' div.
                If ActCnt > 0 Then

                    Dim ImgDef As ImgOcrType
                    Dim ImgLst As New List(Of ImgOcrType)

                    Dim WrkStr As String
                    Dim WrkPos As Integer = 0

                    ' Double-quoted class attributes are turned to single quotes so the search for
                    ' "<span class='ocrx_word" matches. The em and strong tags are stripped so the
                    ' word text follows the span's closing ">".
                    WrkStr = XmlNod.InnerXml.Replace("class=""", "class='").Replace(""" id=", "' id=")
                    WrkStr = WrkStr.Replace("<em>", "").Replace("</em>", "")
                    WrkStr = WrkStr.Replace("<strong>", "").Replace("</strong>", "")

                    While WrkStr.IndexOf("<span class", WrkPos) > -1

                        ' Each word span is cut from its start up to "</span>". Quotes are
                        ' removed, the text after "bbox " has ">" turned into a space, and the
                        ' result is split on spaces. Values 0 to 3 are taken as the box corners
                        ' and value 4 as the word.
                        WrkPos = WrkStr.IndexOf("<span class='ocrx_word", WrkPos)

                        If WrkPos > -1 Then

                            Dim NxtPos As Integer
                            Dim StrPos As Integer

                            NxtPos = WrkStr.IndexOf("</span>", WrkPos)
                            StrPos = NxtPos - WrkPos
                            Dim ImgStr As String = WrkStr.Substring(WrkPos, StrPos)
                            ImgStr = ImgStr.Replace("""", "")
                            Dim ImgPrm As String = ImgStr.Substring(ImgStr.IndexOf("bbox ") + 5).Replace(">", " ")
                            Dim ImgVal As New List(Of String)(ImgPrm.Split(" "c))
                            ImgDef.TopLft = WorldCoord(ActImg, New Point(ImgVal(0), ImgVal(1)))
                            ImgDef.BotRgt = WorldCoord(ActImg, New Point(ImgVal(2), ImgVal(3)))
                            ImgDef.BoxHgt = Math.Abs(ImgDef.TopLft.Y - ImgDef.BotRgt.Y)
                            ImgDef.BoxWid = Math.Abs(ImgDef.BotRgt.X - ImgDef.TopLft.X)
                            ImgDef.TxtStr = ImgVal(4).Replace("&amp;", "&")
                            ImgDef.RotAng = 0
                            ImgLst.Add(ImgDef)
                            ' Adding 6 moves the search past "</span" so the next word is found.
                            ' The loop ends when no further "<span class" follows, or when no word
                            ' span remains.
                            WrkPos = NxtPos + 6

                        Else

                            Exit While

                        End If

                    End While

                    If ImgLst.Count > 0 Then

                        Dim ImgIdx As Integer = 0
                        ' A word is joined to the current anchor when FuzzEqual accepts their top
                        ' Y values with tolerance 0.25, and accepts the anchor's right edge
                        ' against the word's left X with tolerance ImgWid. ImgWid is 1.75 times
                        ' the first word's width per character; a 4-character word 4.0 wide gives
                        ' 1.75.
                        Dim ImgHgt As Double = 0.25
                        Dim ImgArr() As ImgOcrType = ImgLst.ToArray
                        Dim ImgWid As Double = ImgLst(0).BoxWid / ImgLst(0).TxtStr.Length * 1.75

                        For Idx As Integer = 1 To ImgArr.Length - 1

                            If FuzzEqual(ImgArr(ImgIdx).TopLft.Y, ImgArr(Idx).TopLft.Y, ImgHgt) Then
                                If FuzzEqual(Add(ImgArr(ImgIdx).TopLft.X, ImgArr(ImgIdx).BoxWid), ImgArr(Idx).TopLft.X, ImgWid) Then
                                    ' Text is appended from ImgLst, which still holds the unmerged
                                    ' entries. The phrase keeps the smaller height and stretches
                                    ' its width to the joined word's right edge. The joined word's
                                    ' text is emptied so it is skipped at output.
                                    ImgArr(ImgIdx).TxtStr += " " + ImgLst(Idx).TxtStr
                                    ImgArr(ImgIdx).BoxHgt = Math.Min(ImgArr(ImgIdx).BoxHgt, ImgArr(Idx).BoxHgt)
                                    ImgArr(ImgIdx).BoxWid = ImgArr(Idx).BotRgt.X - ImgArr(ImgIdx).TopLft.X
                                    ImgArr(Idx).TxtStr = ""
                                Else
                                    ' A gap or a change of line makes this word the new anchor.
                                    ImgIdx = Idx
                                End If
                            Else
                                ImgIdx = Idx
                            End If

                        Next

                        ImgLst = New List(Of ImgOcrType)(ImgArr)

                    End If

                    For Each ImgDef In ImgLst

                        ' Only phrases that pass IsValid after trimming become MText. The text is
                        ' anchored top-left at the box corner, with the box height as text height.
                        If IsValid(ImgDef.TxtStr.Trim) Then

                            Dim ActMtx As New MText
                            ActMtx.SetDatabaseDefaults()
                            ActMtx.Attachment = AttachmentPoint.TopLeft
                            ActMtx.Location = ImgDef.TopLft
                            ActMtx.TextHeight = ImgDef.BoxHgt
                            ActMtx.Contents = ImgDef.TxtStr
                            ActSpc.AppendEntity(ActMtx)
                            ActTrn.AddNewlyCreatedDBObject(ActMtx, True)

                            ' Column 0 starts unchecked and column 1 holds the text. The Tag links
                            ' the row to its MText for ExiBtn.
                            Dim LinIdx As Integer = SplGrd.Rows.Add(False, ImgDef.TxtStr)
                            SplGrd.Rows(LinIdx).Tag = ActMtx.ObjectId

                            Dim StrAry As List(Of String)
                            StrAry = ToList(ImgDef.TxtStr, " ")

                            ' The row turns red at the first word where SplBox reports an error at
                            ' position 0.
                            For Each ActStr As String In StrAry
                                SplBox.Text = ActStr
                                If SplBox.GetSpellingError(0) IsNot Nothing Then
                                    SplGrd(1, LinIdx).Style.ForeColor = Color.Red
                                    Exit For
                                End If
                            Next

                        End If

                    Next

                End If

                ActCnt += 1

            Next

            ' Removes the tesseract output, the intermediate XML and the temporary image.
            IO.File.Delete(TemFil & ".html")
            IO.File.Delete(TemFil & ".xml")
            IO.File.Delete(ImgFil)

            ActTrn.Commit()

        End Using

        PrcAct = False

        ' After a run the image and area frames are disabled. The spelling frame is enabled only
        ' if rows exist. Clearing CurrentCell leaves SplTxt empty until the user picks a row.
        ImgFrm.Enabled = False
        AreFrm.Enabled = False
        SplFrm.Enabled = SplGrd.RowCount > 0
        SplGrd.CurrentCell = Nothing
        ActEdt.Regen()

    End Sub

    Private Sub RecPik_Click(sender As Object, e As EventArgs) Handles RecPik.Click

        FormHide(ActEdt, Me, False)

        ' Both corners are added to a fresh Extents3d, so the order in which they are picked does
        ' not matter.
        Dim PtnOpt As New PromptPointOptions(vbCrLf & "DS> First Corner): ")
        Dim PtnRes As PromptPointResult = ActEdt.GetPoint(PtnOpt)

        If PtnRes.Status = PromptStatus.OK Then
            Dim RecOpt As New PromptCornerOptions(vbCrLf & "DS> Other Corner): ", PtnRes.Value)
            Dim RecRes As PromptPointResult = ActEdt.GetCorner(RecOpt)

            If RecRes.Status = PromptStatus.OK Then
                UseExt = New Extents3d
                UseExt.AddPoint(PtnRes.Value)
                UseExt.AddPoint(RecRes.Value)
                If AreRec.Checked Then ExiBtn.Enabled = True
            End If

        End If

        FormShow(ActEdt, Me, False)

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub SplGrd_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles SplGrd.CellEndEdit

    End Sub

    Private Sub SplGrd_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles SplGrd.RowEnter

    End Sub

    Private Sub SplGrd_SelectionChanged(sender As Object, e As EventArgs) Handles SplGrd.SelectionChanged

        ' PrcAct is raised around the assignment so the resulting TextChanged does not mark the
        ' row as edited.
        If Not PrcAct AndAlso SplGrd.CurrentCell IsNot Nothing Then
            PrcAct = True
            SplTxt.Text = SplGrd(1, SplGrd.CurrentCell.RowIndex).Value
            PrcAct = False
        End If

    End Sub

    Private Sub SplTxt_MouseClick(sender As Object, e As MouseEventArgs) Handles SplTxt.MouseClick

        WrdLst.Items.Clear()

        ' Fills WrdLst with SplBox's suggestions for the word returned by SelectWord. If no error
        ' is found, the list stays empty.
        Dim ActWrd As String = SelectWord(SplTxt)
        SplBox.Text = ActWrd
        Dim ActSrr As System.Windows.Controls.SpellingError = SplBox.GetSpellingError(0)

        If ActSrr IsNot Nothing Then
            For Each ActWrd In ActSrr.Suggestions
                WrdLst.Items.Add(ActWrd)
            Next
        End If

    End Sub

    Private Sub SplTxt_TextChanged(sender As Object, e As EventArgs) Handles SplTxt.TextChanged
        ' Each user edit copies the whole SplTxt text into the current row and checks column 0,
        ' which ExiBtn uses to decide what to save.
        If PrcAct OrElse SplGrd.CurrentCell Is Nothing Then Exit Sub
        SplGrd(0, SplGrd.CurrentCell.RowIndex).Value = True
        SplGrd(1, SplGrd.CurrentCell.RowIndex).Value = SplTxt.Text
    End Sub

    Private Sub WrdLst_SelectedIndexChanged(sender As Object, e As EventArgs) _
    Handles WrdLst.SelectedIndexChanged
        ' Putting the chosen suggestion over the selection fires TextChanged, which marks the row
        ' for saving.
        SplTxt.SelectedText = WrdLst.Text
        SelectWord(SplTxt)
    End Sub
#End Region
End Class
