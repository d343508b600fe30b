' Provides drawing commands that link MTEXT objects to external text files, plus commands that
' edit MTEXT in bulk. A link is stored as extended data on the MTEXT under the ExtApp name: a 1001
' group holding that name, then a 1000 group holding the file path, so index 1 of the xdata values
' is read as the path. ExtLink and ExtPlace create links, ExtChange and ExtReplace change the
' stored path, and ExtRemove deletes it. ExtChange, ExtLink, ExtUpdAll and ExtUpdSel reload text
' through ExtUpdSub. JoinLines and Modify edit MText entities in transactions on the active
' database and remember the last chosen options through RegGetValue and RegPutValue.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices
Imports ACAD = Bricscad.ApplicationServices
Imports ZalvaVio.GenTypeDef
Imports DotNetSupp
Imports ZalvaVio.SupExtMath
Imports ZalvaVio.GenOther
Imports ZalvaVio.SupExtEditor
Imports ZalvaVio.GenVarious
Imports ZalvaVio.GenMath
Imports ZalvaVio.SupExtDatabase
Imports System.IO
Imports System.Text

Public Module MtxCmdUtils
  ''' <summary>
  ''' Registered application name that marks a linked MTEXT. It is both the xdata key read and
  ''' written here and the filter value used by every selection of linked objects, so changing it
  ''' stops links already stored in drawings from being found.
  ''' </summary>
  Const ExtApp = "DSTP_EXTMTXT"

  '-----------------------------------------------------------------------------------------------
  Public Sub ExtChange()
    ' Lets the user point one linked MTEXT at a different file. The dialog opens on the stored
    ' path; on OK, ExtUpdSub loads the chosen file and, because a file name is passed, also
    ' rewrites the stored path. Nothing happens if the picked MTEXT has no ExtApp xdata.
    SetCommandHelp(ActEdt, "")

    Dim ObjHnd As Long = 0
    Dim PmtMsg As String = "DS> Select MTEXT Object: "
    Dim PmtPnt As New PointXYZ
    Dim ObjTyp As String = "MTEXT"
    Dim PmtKey As String = ""

    If PmtGetObject(PmtMsg, ObjHnd, PmtPnt, ObjTyp, PmtKey) Then
      Dim TmpMtxX As New DsMtextX
      MtextGetX(ObjHnd, TmpMtxX)

      Dim XdpFlg() As Short = Nothing
      Dim XdpVal() As Object = Nothing

      If ObjXdataGetX(ObjHnd, ExtApp, XdpFlg, XdpVal) Then
        ' Index 1 is the 1000 string group written by ExtLink or ExtPlace and holds the linked
        ' path; index 0 is the application name.
        Dim ExtFil As String = CStr(XdpVal(1))

        Using OpenFileDialog As New OpenFileDialog()
          OpenFileDialog.Filter =
        "All Supported Formats|*.rtf;*.txt|Rich Text Format (*.rtf)|*.rtf|Plain Text Format (*.txt)|*.txt"
          OpenFileDialog.Title = "Select Document"
          OpenFileDialog.InitialDirectory = Path.GetDirectoryName(ExtFil)
          OpenFileDialog.FileName = ExtFil


          If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            ExtUpdSub(ObjHnd, OpenFileDialog.FileName)
          End If
        End Using
      End If
    End If
  End Sub

  '-----------------------------------------------------------------------------------------------
  Public Sub ExtLink()
    ' Creates a link from an existing MTEXT: its current contents are saved to a new text file,
    ' the path is attached as xdata, and ExtUpdSub then reads the file back into the object.
    SetCommandHelp(ActEdt, "")

    Dim ObjHnd As Long = 0
    Dim PmtMsg As String = "DS> Select MTEXT Object: "
    Dim PmtPnt As New PointXYZ
    Dim ObjTyp As String = "MTEXT"
    Dim PmtKey As String = ""

    If PmtGetObject(PmtMsg, ObjHnd, PmtPnt, ObjTyp, PmtKey) Then
      Dim LnkTxt As String
      Dim TmpMtxX As New DsMtextX
      MtextGetX(ObjHnd, TmpMtxX)
      LnkTxt = TmpMtxX.Text

      Using SaveFileDialog As New SaveFileDialog()
        SaveFileDialog.Filter = "Text Files (*.txt)|*.txt"
        SaveFileDialog.Title = "Select Text File"

        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
          ' The file has to exist before ExtUpdSub runs, because ExtUpdSub only updates when
          ' File.Exists succeeds.
          File.WriteAllText(SaveFileDialog.FileName, LnkTxt, Encoding.UTF8)
          'add xdata
          Dim XdpFlg(0 To 1) As Short
          Dim XdpVal(0 To 1) As Object

          ' 1001 is the registered application name group and 1000 an ordinary string group, so
          ' the xdata becomes [ExtApp, path], the layout that ExtUpdSub and ExtChange read by
          ' index.
          XdpFlg(0) = 1001
          XdpVal(0) = ExtApp
          XdpFlg(1) = 1000
          XdpVal(1) = SaveFileDialog.FileName
          ObjXdataAddX(ObjHnd, XdpVal(0), XdpFlg, XdpVal)
          ' The xdata is attached first because ExtUpdSub does nothing unless ObjXdataGetX finds
          ' the ExtApp entry. Passing the file name also makes ExtUpdSub rewrite the stored path.
          ExtUpdSub(ObjHnd, SaveFileDialog.FileName)  'updated associated text 
        End If
      End Using
    End If
  End Sub

  '-----------------------------------------------------------------------------------------------
  Public Sub ExtPlace()
    ' Creates a new MTEXT from a file's contents, placed by two picked points, and links it to
    ' that file.
    SetCommandHelp(ActEdt, "")

    Dim M1Pnt, M2Pnt As PointXYZ

    If PmtGetPoint("DS> External MTEXT insertion point:", Nothing, M1Pnt, False, False) Then
      'allow dragged rotation
      Dim OrtMod As Integer = CInt(ACAD.Application.GetSystemVariable("ORTHOMODE"))
      ACAD.Application.SetSystemVariable("ORTHOMODE", 1)
      EchoString(ActEdt, "DS> Note: Turn ortho off [F8] to drag rotation.", True)

      If PmtGetPoint("DS> Second point for rotation & width:", M1Pnt, M2Pnt, True, False) Then
        Using OpenFileDialog As New OpenFileDialog()
          OpenFileDialog.Filter =
          "All Supported Formats|*.rtf;*.txt|Rich Text Format (*.rtf)|*.rtf|Plain Text Format (*.txt)|*.txt"
          OpenFileDialog.Title = "Open Document"
          OpenFileDialog.InitialDirectory = Prefix(ActEdt)

          If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            Dim ExtTxt As String = System.IO.File.ReadAllText(OpenFileDialog.FileName, Encoding.Default)
            Dim NewMtx As New DsMtextX
            NewMtx.Text = ExtTxt
            NewMtx.InsPnt = M1Pnt
            ' The first point is the insertion point; the direction to the second point sets
            ' rotation and the distance sets width. For example, picks at (0,0) and (10,0) give an
            ' unrotated MTEXT 10 units wide.
            NewMtx.Rotation = AngleMath(XYZ2P3D(M1Pnt), XYZ2P3D(M2Pnt))
            NewMtx.Width = DistanceX(M1Pnt, M2Pnt, False)
            ' Height comes from the TEXTSIZE system variable, not from the file.
            NewMtx.Height = CDbl(ACAD.Application.GetSystemVariable("TEXTSIZE"))
            Dim ObjNbr As Long = MtextAddX("Current", NewMtx)

            'add xdata
            Dim XdpFlg(0 To 1) As Short
            Dim XdpVal(0 To 1) As Object

            ' Uses the same [ExtApp, path] layout as ExtLink. No reload is needed because the text
            ' was just read from this same file.
            XdpFlg(0) = 1001
            XdpVal(0) = ExtApp
            XdpFlg(1) = 1000
            XdpVal(1) = OpenFileDialog.FileName
            ObjXdataAddX(ObjNbr, XdpVal(0), XdpFlg, XdpVal)
          End If
        End Using
      End If

      ACAD.Application.SetSystemVariable("ORTHOMODE", OrtMod)
    End If
  End Sub

  '-----------------------------------------------------------------------------------------------
  Public Sub ExtRemove()
    ' Unlinks MTEXT by deleting its ExtApp xdata; the displayed text stays as it is. The filter
    ' pairs object type with registered application name, so only already linked MTEXT can be
    ' selected.
    SetCommandHelp(ActEdt, "")

    Dim FltTyp(0 To 1) As Short
    Dim FltDat(0 To 1) As String

    FltTyp(0) = DxfCode.Start
    FltDat(0) = "MTEXT"
    FltTyp(1) = DxfCode.ExtendedDataRegAppName
    FltDat(1) = ExtApp
    Dim SelObjLst As List(Of Long) = PmtGetSelection("DS> Select Mtext Objects to Remove Links ...", FltTyp, FltDat)

    If SelObjLst.Count > 0 Then
      ProgressInit(ActEdt, "Updating: ", SelObjLst.Count)
      For Each ObjHnd As Long In SelObjLst
        ObjXdataRemoveX(ObjHnd, ExtApp)
        ProgressBump(ActEdt)
      Next

      ProgressStop(ActEdt)
    End If
  End Sub

  '-----------------------------------------------------------------------------------------------
  Public Sub ExtReplace()
    ' Edits the stored paths of many links at once by substring replacement, without reloading any
    ' text. For example, find "Proj1" with replacement "Proj2" turns a stored path
    ' ...\Proj1\notes.txt into ...\Proj2\notes.txt. ExtUpdSel or ExtUpdAll then pulls text from
    ' the new paths.
    SetCommandHelp(ActEdt, "")
    Dim FltTyp(0 To 1) As Short
    Dim FltDat(0 To 1) As String
    FltTyp(0) = DxfCode.Start
    FltDat(0) = "MTEXT"
    FltTyp(1) = DxfCode.ExtendedDataRegAppName
    FltDat(1) = ExtApp
    Dim SelObjLst As List(Of Long) = PmtGetSelection("DS> Select Mtext Objects to Evaluate ...", FltTyp, FltDat)

    If SelObjLst.Count > 0 Then
      Dim OldStr As String = ""
      Dim NewStr As String = ""
      If PmtGetString("DS> Find String: ", Nothing, OldStr) Then
        If PmtGetString("DS> Replacement: ", Nothing, NewStr) Then
          ' String.Replace throws on an empty search string, so an invalid find string skips every
          ' object. An empty replacement is accepted and deletes each match.
          If GenStrings.IsValid(OldStr) Then
            ProgressInit(ActEdt, "Updating: ", SelObjLst.Count)
            For Each ObjHnd As Long In SelObjLst
              Dim XdpFlg() As Short = Nothing
              Dim XdpVal() As Object = Nothing

              If ObjXdataGetX(ObjHnd, ExtApp, XdpFlg, XdpVal) Then
                ' The match is case-sensitive. Objects whose path lacks the find string are
                ' written back with unchanged xdata.
                Dim NewVal As String = CStr(XdpVal(1)).Replace(OldStr, NewStr)
                XdpVal(1) = NewVal
                ObjXdataAddX(ObjHnd, XdpVal(0), XdpFlg, XdpVal)
              End If

              ProgressBump(ActEdt)
            Next

            ProgressStop(ActEdt)
          End If
        End If
      End If
    End If
  End Sub

  '-----------------------------------------------------------------------------------------------
  Public Sub ExtUpdAll()
    ' Refreshes every linked MTEXT found by GetSelectSetX with the same filter, without prompting.
    ' Unlike ExtUpdSel, it ignores the result of ExtUpdSub.
    Dim FltTyp(0 To 1) As Short
    Dim FltDat(0 To 1) As String

    FltTyp(0) = DxfCode.Start
    FltDat(0) = "MTEXT"
    FltTyp(1) = DxfCode.ExtendedDataRegAppName
    FltDat(1) = ExtApp
    Dim SelObjLst As List(Of Long) = GetSelectSetX(FltTyp, FltDat, "", Nothing)

    If SelObjLst.Count > 0 Then
      For Each ObjHnd As Long In SelObjLst
        ' An empty file name makes each object reload from its own stored path.
        ExtUpdSub(ObjHnd, "")
      Next
    End If
  End Sub

  '-----------------------------------------------------------------------------------------------
  Public Sub ExtUpdSel()
    ' User-picked counterpart of ExtUpdAll that reports, by handle, each object ExtUpdSub could
    ' not update.
    SetCommandHelp(ActEdt, "")


    Dim FltTyp(0 To 1) As Short
    Dim FltDat(0 To 1) As String
    FltTyp(0) = DxfCode.Start
    FltDat(0) = "MTEXT"
    FltTyp(1) = DxfCode.ExtendedDataRegAppName
    FltDat(1) = ExtApp
    Dim SelObjLst As List(Of Long) = PmtGetSelection("DS> Select MTEXT Objects to update ...", FltTyp, FltDat)

    If SelObjLst.Count > 0 Then
      ProgressInit(ActEdt, "Updating: ", SelObjLst.Count)
      For Each ObjHnd As Long In SelObjLst
        If Not ExtUpdSub(ObjHnd, "") Then
          EchoString(ActEdt, "DS> Error [" & ObjHnd.ToString & "] Failed To Update.", True)
        End If

        ProgressBump(ActEdt)
      Next

      ProgressStop(ActEdt)
    End If
  End Sub

  '-----------------------------------------------------------------------------------------------
  Private Function ExtUpdSub(ByVal ObjHnd As Long, Optional ByVal NewFil As String = "") As Boolean
    ' Reload step shared by the link commands. It reads the MTEXT, looks up its ExtApp xdata, and
    ' chooses NewFil when valid, otherwise the stored path. Only if that file exists and its text
    ' passes IsValid is the MTEXT text replaced and True returned; otherwise it returns False and
    ' changes nothing.
    SetCommandHelp(ActEdt, "")

    Dim BolFlg As Boolean = False

    ' Only Text is changed on the record read here before it is passed back to MtextUpdateX.
    Dim TmpTxtX As New DsMtextX
    MtextGetX(ObjHnd, TmpTxtX)

    Dim XdpFlg() As Short = Nothing
    Dim XdpVal() As Object = Nothing

    If ObjXdataGetX(ObjHnd, ExtApp, XdpFlg, XdpVal) Then
      ' Example: with a stored path a.txt and NewFil b.txt, b.txt is read; with NewFil empty,
      ' a.txt is read.
      Dim ExtFil As String = CStr(IIf(IsValid(NewFil), NewFil, XdpVal(1)))

      If System.IO.File.Exists(ExtFil) Then
        ' The whole file becomes the MTEXT contents, so format codes in it are interpreted, and an
        ' .rtf file is read as its raw markup.
        Dim ExtTxt As String = System.IO.File.ReadAllText(ExtFil, Encoding.Default)

        If IsValid(ExtTxt) Then
          TmpTxtX.Text = ExtTxt
          MtextUpdateX(ObjHnd, TmpTxtX, True)

          ' The path is rewritten only when a new file was given and its text actually loaded, so
          ' a failed change keeps the old link.
          If IsValid(NewFil) Then
            XdpVal(1) = ExtFil
            ObjXdataAddX(ObjHnd, XdpVal(0), XdpFlg, XdpVal)
          End If

          BolFlg = True
        End If
      End If
    End If

    Return BolFlg
  End Function

  '-----------------------------------------------------------------------------------------------
  Public Sub MultiFormat()
    ' Only shows a message; the drawing is not changed.
    MsgBox("Function UnSupported on Current CAD Engine/Version", vbExclamation + vbOKOnly)
  End Sub

  '-----------------------------------------------------------------------------------------------
  Public Sub JoinLines()
    ' Merges text into a base MText. The user picks a separator, then a base MText, then
    ' repeatedly picks Text or MText objects; each one's contents are appended to the base and the
    ' object is erased, until a pick does not return OK.
    SetCommandHelp(ActEdt, "")

    Dim KeyOptions As New PromptKeywordOptions(vbCrLf & "DS> Separate by:")
    KeyOptions.Keywords.Add("1-Return")
    KeyOptions.Keywords.Add("2-Returns")
    KeyOptions.Keywords.Add("Nothing")
    KeyOptions.Keywords.Add("Space")
    ' The last separator choice is stored under MtxJoiLin/SepChr and offered as the default next
    ' time. It is saved only after a base object has been picked.
    KeyOptions.Keywords.Default = RegGetValue("ZalvaVio", "MtxJoiLin", "SepChr", "Space")
    Dim Result As PromptResult = ActEdt.GetKeywords(KeyOptions)

    If Result.Status = PromptStatus.OK Then
      Dim EntOptions As New PromptEntityOptions(vbLf & "DS> Pick Base Mtext Object:")
      EntOptions.SetRejectMessage(vbLf & "DS> Object must be Mtext.")
      EntOptions.AddAllowedClass(GetType(MText), True)
      Dim TypedValue As New List(Of TypedValue)
      TypedValue.Add(New TypedValue(DxfCode.Start, "MText"))
      Dim EntResultMain As PromptEntityResult = ActEdt.GetEntity(EntOptions)

      If EntResultMain.Status = PromptStatus.OK Then
        RegPutValue("ZalvaVio", "MtxJoiLin", "SepChr", Result.StringResult)
        Dim MtxCod As String = ""

        ' "\P" is the MText paragraph break, so 1-Return starts a new paragraph and 2-Returns
        ' leaves a blank line between texts. "Nothing" matches no case, leaving MtxCod empty so
        ' the texts join directly. Example: base "A" plus "B" with 1-Return gives "A\PB".
        Select Case Result.StringResult
          Case "1-Return"
            MtxCod = "\P"
          Case "2-Returns"
            MtxCod = "\P\P"
          Case "Space"
            MtxCod = " "
        End Select

        Dim Exitx As Boolean = False

        While Not Exitx
          Dim EntOptionsAdd As New PromptEntityOptions(vbLf & "DS> Pick Text/Mtext Object to Add::")
          Dim TypedValueAdd As New List(Of TypedValue)
          TypedValueAdd.Add(New TypedValue(DxfCode.Start, "Text,MText"))
          ' The add prompt has no class restriction, so any entity can be picked. A non-text
          ' entity yields an empty CurStr and is left in place.
          Dim EntResultAdd As PromptEntityResult = ActEdt.GetEntity(EntOptionsAdd)

          If EntResultAdd.Status = PromptStatus.OK Then
            ' Picking the base again would append it to itself and then erase it, so that pick is
            ' refused.
            If Not EntResultAdd.ObjectId.Equals(EntResultMain.ObjectId) Then
              ' Each added object gets its own transaction, so earlier joins stay committed even
              ' if the user cancels later.
              Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                Dim CurStr As String = ""
                Dim ent = CType(EntResultAdd.ObjectId.GetObject(OpenMode.ForWrite), Entity)

                If TypeOf (ent) Is MText Then
                  CurStr = CType(ent, MText).Contents
                ElseIf TypeOf (ent) Is DBText Then
                  CurStr = CType(ent, DBText).TextString
                End If

                ' Only objects whose text passes IsValid are appended and erased; others remain in
                ' the drawing unchanged.
                If IsValid(CurStr) Then
                  Dim MtxDat As MText = CType(EntResultMain.ObjectId.GetObject(OpenMode.ForWrite), MText)
                  MtxDat.Contents &= MtxCod & CurStr
                  ent.Erase()
                End If

                tr.Commit()
              End Using
            Else
              EchoString(ActEdt, "DS> Cannnot Use Base Mtext Object !!!", True)
            End If
          Else
            Exitx = True
          End If
        End While
      End If
    End If
  End Sub

  '-----------------------------------------------------------------------------------------------
  Public Sub Modify()
    ' Applies one chosen edit to every MTEXT in a selection, with each option done in a single
    ' transaction. The last option and its value are remembered under AnnMtxMod registry values.
    SetCommandHelp(ActEdt, "")

    'ask user to select entites of func will operate on
    Dim myType As New List(Of TypedValue)
    myType.Add(New TypedValue(DxfCode.Start, "MTEXT"))
    Dim myFilter As New SelectionFilter(myType.ToArray)
    Dim TxtSet As PromptSelectionResult
    ActEdt.WriteMessage(vbLf & "DS> Select Mtext Objects ...")
    TxtSet = ActEdt.GetSelection(myFilter)

    If TxtSet.Status = PromptStatus.OK Then
      SetCommandHelp(ActEdt, "")

      Dim optssel As New PromptKeywordOptions(vbCrLf & "DS> Option")
      optssel.Keywords.Add("Align")
      optssel.Keywords.Add("Blank")
      optssel.Keywords.Add("Height")
      optssel.Keywords.Add("Paste")
      optssel.Keywords.Add("Scale")
      optssel.Keywords.Add("Rotate")
      optssel.Keywords.Add("Width")
      optssel.Keywords.Default = RegGetValue("ZalvaVio", "AnnMtxMod", "PriOpt", "Scale")
      Dim resSel As PromptResult = ActEdt.GetKeywords(optssel)

      If resSel.Status = PromptStatus.OK Or resSel.Status = PromptStatus.Keyword Then
        RegPutValue("ZalvaVio", "AnnMtxMod", "PriOpt", resSel.StringResult)

        Select Case resSel.StringResult
          Case "Align"
            Dim optAli As New PromptKeywordOptions(vbCrLf & "DS> Option")
            optAli.Keywords.Add("TopLeft")
            optAli.Keywords.Add("TopCenter")
            optAli.Keywords.Add("TopRight")
            optAli.Keywords.Add("MidLeft")
            optAli.Keywords.Add("MidCenter")
            optAli.Keywords.Add("MidRight")
            optAli.Keywords.Add("BotLeft")
            optAli.Keywords.Add("BotCenter")
            optAli.Keywords.Add("BotRight")
            optAli.Keywords.Default = RegGetValue("ZalvaVio", "AnnMtxMod", "AliOpt", "TopLeft")
            Dim resAli As PromptResult = ActEdt.GetKeywords(optAli)

            If resAli.Status = PromptStatus.OK Then
              RegPutValue("ZalvaVio", "AnnMtxMod", "AliOpt", resAli.StringResult)

              Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                For Each myId As ObjectId In TxtSet.Value.GetObjectIds()
                  Dim curtxt As MText = myId.GetObject(OpenMode.ForWrite, False, True)

                  ' Keyword names map one to one onto AttachmentPoint members; a keyword that
                  ' matches none leaves the object unchanged.
                  Select Case resAli.StringResult
                    Case "TopLeft"
                      curtxt.Attachment = AttachmentPoint.TopLeft
                    Case "TopCenter"
                      curtxt.Attachment = AttachmentPoint.TopCenter
                    Case "TopRight"
                      curtxt.Attachment = AttachmentPoint.TopRight
                    Case "MidLeft"
                      curtxt.Attachment = AttachmentPoint.MiddleLeft
                    Case "MidCenter"
                      curtxt.Attachment = AttachmentPoint.MiddleCenter
                    Case "MidRight"
                      curtxt.Attachment = AttachmentPoint.MiddleRight
                    Case "BotLeft"
                      curtxt.Attachment = AttachmentPoint.BottomLeft
                    Case "BotCenter"
                      curtxt.Attachment = AttachmentPoint.BottomCenter
                    Case "BotRight"
                      curtxt.Attachment = AttachmentPoint.BottomRight
                  End Select
                Next

                tr.Commit()
              End Using

            End If
          Case "Blank"
            Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
              For Each myId As ObjectId In TxtSet.Value.GetObjectIds()
                Dim curtxt As MText = myId.GetObject(OpenMode.ForWrite, False, True)
                ' Collapses any run of paragraph breaks to a single one. Replace works left to
                ' right without overlap, so "A\P\P\P\PB" becomes "A\P\PB" after one pass and
                ' "A\PB" after the second, which is why a loop is needed.
                While curtxt.Contents.Contains("\P\P")
                  curtxt.Contents = curtxt.Contents.Replace("\P\P", "\P")
                End While
              Next

              tr.Commit()
            End Using

          Case "Height"
            Dim optHei As New PromptDoubleOptions(vbCrLf & "DS> Text Height")
            optHei.AllowNegative = False
            optHei.AllowZero = False
            optHei.AllowNone = True
            ' The default falls back to TextSize(ActEdt) when no height has been saved yet.
            optHei.DefaultValue = RegGetValue("ZalvaVio", "AnnMtxMod", "TxtHgt", TextSize(ActEdt))
            Dim resHei As PromptDoubleResult = ActEdt.GetDouble(optHei)

            If resHei.Status = PromptStatus.OK Then
              RegPutValue("ZalvaVio", "AnnMtxMod", "TxtHgt", resHei.Value)

              Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                For Each myId As ObjectId In TxtSet.Value.GetObjectIds()
                  Dim curtxt As MText = myId.GetObject(OpenMode.ForWrite, False, True)
                  ' Sets TextHeight directly; width, location and rotation stay as they are,
                  ' unlike Scale.
                  curtxt.TextHeight = resHei.Value
                Next

                tr.Commit()
              End Using

            End If
          Case "Paste"
            Dim CurTxt As String
            Dim CurObj As ObjectId

            If System.Windows.Forms.Clipboard.ContainsText Then
              CurTxt = System.Windows.Forms.Clipboard.GetText
              Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                For Each CurObj In TxtSet.Value.GetObjectIds()
                  ' Every selected object receives the same clipboard text, which replaces all its
                  ' existing contents. MText interprets any format codes inside that text.
                  CType(CurObj.GetObject(OpenMode.ForWrite, False, True), MText).Contents = CurTxt
                Next

                tr.Commit()
              End Using
            Else
              EchoString(ActEdt, "DS> Clipboard does not appear to contain text!", True)
            End If

          Case "Rotate"
            Dim optAng As New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle")
            optAng.AllowNegative = False
            optAng.AllowZero = False
            optAng.AllowNone = True
            optAng.DefaultValue = RegGetValue("ZalvaVio", "AnnMtxMod", "RotAng", 90.0)
            Dim resAng As PromptDoubleResult = ActEdt.GetDouble(optAng)

            If resAng.Status = PromptStatus.OK Then
              RegPutValue("ZalvaVio", "AnnMtxMod", "RotAng", resAng.Value)

              Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                For Each myId As ObjectId In TxtSet.Value.GetObjectIds()
                  Dim curtxt As MText = myId.GetObject(OpenMode.ForWrite, False, True)
                  ' Rotation is relative to the current angle and turns each object about its own
                  ' Location around the Z axis, so entering 90 twice turns the text 180 from where
                  ' it started. Negative and zero are refused, so a clockwise quarter turn needs
                  ' 270.
                  curtxt.TransformBy(Matrix3d.Rotation(GenDouble.ToRadians(resAng.Value), New Vector3d(0.0, 0.0, 1.0), curtxt.Location))
                Next

                tr.Commit()
              End Using
            End If
          Case "Scale"
            Dim optScl As New PromptDoubleOptions(vbCrLf & "DS> Scale Factor")
            optScl.AllowNegative = False
            optScl.AllowZero = False
            optScl.AllowNone = True
            optScl.DefaultValue = RegGetValue("ZalvaVio", "AnnMtxMod", "SclFac", 1.0)
            Dim resScl As PromptDoubleResult = ActEdt.GetDouble(optScl)

            If resScl.Status = PromptStatus.OK Then
              ' A factor of 1 would change nothing, so it is reported and not saved as the new
              ' default.
              If resScl.Value <> 1.0 Then
                RegPutValue("ZalvaVio", "AnnMtxMod", "SclFac", resScl.Value)

                Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                  For Each myId As ObjectId In TxtSet.Value.GetObjectIds()
                    Dim curtxt As MText = myId.GetObject(OpenMode.ForWrite, False, True)
                    ' Scaling about Location keeps the insertion point fixed while height and
                    ' width grow; for example, factor 2 takes a height of 2.5 to 5.
                    curtxt.TransformBy(Matrix3d.Scaling(resScl.Value, curtxt.Location))
                  Next

                  tr.Commit()
                End Using
              Else
                EchoString(ActEdt, "DS> Nothing To Do !!!", True)
              End If
            End If
          Case "Width"
            ' The distance prompt accepts either a typed value or two picked points.
            Dim optWid As New PromptDistanceOptions(vbCrLf & "DS> New Width:")
            optWid.AllowNegative = False
            optWid.AllowZero = False
            optWid.AllowNone = True
            optWid.DefaultValue = RegGetValue("ZalvaVio", "AnnMtxMod", "DefWid", 10.0)
            Dim resWid As PromptDoubleResult = ActEdt.GetDistance(optWid)

            If resWid.Status = PromptStatus.OK Then
              RegPutValue("ZalvaVio", "AnnMtxMod", "DefWid", resWid.Value)
              Using tr As Transaction = ActDbs.TransactionManager.StartTransaction()
                For Each myId As ObjectId In TxtSet.Value.GetObjectIds()
                  ' As in the other options, this opens objects on locked layers too.
                  Dim curtxt As MText = myId.GetObject(OpenMode.ForWrite, False, True)
                  curtxt.Width = resWid.Value
                Next

                tr.Commit()
              End Using
            End If
        End Select
      End If
    End If
  End Sub

End Module
