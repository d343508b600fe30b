Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>Annotation, field and multiline text jobs, each run as AppCommands runs it, behind the licence gate.</summary>
Public Class AnnTests
  ''' <summary>The test drawing (a line, a circle and the text "ABC") with a multiline text "two Words".</summary>
  Private Class AnnDrawing
    Inherits Drawing
    Public MtextId As ObjectId
    Public Sub New()
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
        MtextId = Ms.AppendEntity(New MText With {.Location = New Point3d(0, 10, 0), .TextHeight = 1, .Contents = "two Words"})
        Tr.Commit()
      End Using
    End Sub
    Public ReadOnly Property Texts As String
      Get
        Return TextId.Handle.ToString & " " & MtextId.Handle.ToString
      End Get
    End Property
    Public Function TextOf(Id As ObjectId) As String
      Return SupExtEntity.GetText(Open(Of Entity)(Id), True)
    End Function
  End Class

  ''' <summary>AnnCntWrd: the words of the picked annotations (the line is filtered out) are counted once each; an empty selection does nothing.</summary>
  <Fact>
  Public Sub CountWordsCountsDistinctWords()
    Dim Dwg As New AnnDrawing
    Dim Out As String = Drawing.Feed(Dwg.HandleList & " " & Dwg.MtextId.Handle.ToString & vbLf, AddressOf AnnCmdUtils.CountWords)
    Assert.Contains("DS> Total of 3 words", Out)
    Out = Drawing.Feed(vbLf, AddressOf AnnCmdUtils.CountWords)
    Assert.DoesNotContain("Total of", Out)
  End Sub

  ''' <summary>AnnChgCas: the texts change to the chosen case.</summary>
  <Fact>
  Public Sub ValueCaseChangesCase()
    Dim Dwg As New AnnDrawing
    Drawing.Feed(Dwg.Texts & vbLf & "Lower" & vbLf, AddressOf AnnCmdUtils.ValueCase)
    Assert.Equal("abc", Dwg.TextOf(Dwg.TextId))
    Assert.Equal("two words", Dwg.TextOf(Dwg.MtextId))
  End Sub

  ''' <summary>AnnPreSuf: prefix and suffix wrap each text; both empty says there is nothing to do.</summary>
  <Fact>
  Public Sub ValuePreSufWrapsTexts()
    Dim Dwg As New AnnDrawing
    Drawing.Feed(Dwg.Texts & vbLf & "EL " & vbLf & "'" & vbLf, AddressOf AnnCmdUtils.ValuePreSuf)
    Assert.Equal("EL ABC'", Dwg.TextOf(Dwg.TextId))
    Assert.Equal("EL two Words'", Dwg.TextOf(Dwg.MtextId))
    Dim Out As String = Drawing.Feed(Dwg.Texts & vbLf & vbLf & vbLf, AddressOf AnnCmdUtils.ValuePreSuf)
    Assert.Contains("DS> Nothing To Do !!!", Out)
  End Sub

  ''' <summary>AnnValSwp: two texts trade values; a line picked as one of them gives the message and changes nothing.</summary>
  <Fact>
  Public Sub ValueSwapTradesTexts()
    Dim Dwg As New AnnDrawing
    Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf & Dwg.MtextId.Handle.ToString & vbLf, AddressOf AnnCmdUtils.ValueSwap)
    Assert.Equal("two Words", Dwg.TextOf(Dwg.TextId))
    Assert.Equal("ABC", Dwg.TextOf(Dwg.MtextId))
    Dim Out As String = Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf & Dwg.LineId.Handle.ToString & vbLf, AddressOf AnnCmdUtils.ValueSwap)
    Assert.Contains("do not have text properties", Out)
    Assert.Equal("two Words", Dwg.TextOf(Dwg.TextId))
  End Sub

  ''' <summary>AnnValCpy: the source's text goes to every target.</summary>
  <Fact>
  Public Sub ValueCopyCopiesSourceText()
    Dim Dwg As New AnnDrawing
    Drawing.Feed(Dwg.MtextId.Handle.ToString & vbLf & Dwg.TextId.Handle.ToString & vbLf, AddressOf AnnCmdUtils.ValueCopy)
    Assert.Equal("two Words", Dwg.TextOf(Dwg.TextId))
  End Sub

  ''' <summary>AnnNumCnv: numbers in the texts are converted by the chosen menu item (decimal feet to architectural).</summary>
  <Fact>
  Public Sub NumericConvConvertsNumbers()
    Dim Dwg As New AnnDrawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.TextId, OpenMode.ForWrite), DBText).TextString = "1.5 FT"
      Tr.Commit()
    End Using
    Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf & "3" & vbLf, AddressOf AnnCmdUtils.NumericConv)
    Assert.Equal("1'-6"" FT", Dwg.TextOf(Dwg.TextId))
    SetText(Dwg, Dwg.TextId, "1/2  IN")
    Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf & "4" & vbLf, AddressOf AnnCmdUtils.NumericConv)
    Assert.Equal("0.5000  IN", Dwg.TextOf(Dwg.TextId))
  End Sub

  ''' <summary>The dialog's control of the name (the forms keep their controls Friend).</summary>
  Private Shared Function Ctl(Dlg As System.Windows.Forms.Control, Nam As String) As System.Windows.Forms.Control
    Return Dlg.Controls.Find(Nam, True).First
  End Function

  Private Shared Sub SetText(Dwg As AnnDrawing, Id As ObjectId, Txt As String)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      SupExtEntity.SetText(Tr.GetObject(Id, OpenMode.ForWrite), Txt)
      Tr.Commit()
    End Using
  End Sub

  ''' <summary>AnnNumDec: numbers with a decimal point get the places asked for, whole numbers stay; feet marks are kept; a multileader's text is read and written back.</summary>
  <Fact>
  Public Sub NumericDecFormatsDecimals()
    Dim Dwg As New AnnDrawing
    SetText(Dwg, Dwg.TextId, "12.5"" 7 3.14159")
    Dim Ldr As New MLeader
    Ldr.AddLeaderLine(New Point3d(0, 0, 0))
    Ldr.MText = New MText With {.Contents = "12.5"}
    Dim LdrId As ObjectId = Drawing.Add(Dwg, Ldr)
    Drawing.Feed(Dwg.TextId.Handle.ToString & " " & LdrId.Handle.ToString & vbLf & "2" & vbLf & "Yes" & vbLf, AddressOf AnnCmdUtils.NumericDec)
    Assert.Equal("12.50"" 7 3.14", Dwg.TextOf(Dwg.TextId))
    Assert.Equal("12.50", Dwg.Open(Of MLeader)(LdrId).MText.Contents)
  End Sub

  ''' <summary>AnnNumFac: each number is changed by the operator and value, with the decimals asked for.</summary>
  <Fact>
  Public Sub NumericFactorAppliesOperator()
    Dim Dwg As New AnnDrawing
    SetText(Dwg, Dwg.TextId, "EL 12'")
    Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf & "*" & vbLf & "2" & vbLf & "1" & vbLf, AddressOf AnnCmdUtils.NumericFactor)
    Assert.Equal("EL 24.0'", Dwg.TextOf(Dwg.TextId))
  End Sub

  ''' <summary>AnnNumEva: count, sum, mean, least and greatest of the numbers are shown in a message box.</summary>
  <Fact>
  Public Sub NumericEvalShowsSums()
    Dim Dwg As New AnnDrawing
    SetText(Dwg, Dwg.TextId, "2 x 6")
    SetText(Dwg, Dwg.MtextId, "4")
    Dim Title As String = ""
    Drawing.WithDialog(Sub() Drawing.Feed(Dwg.Texts & vbLf, AddressOf AnnCmdUtils.NumericEval),
               Sub(Dlg)
                 Title = Dlg.Text
                 Dim Msg As Reflection.FieldInfo = Dlg.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                 If Msg IsNot Nothing Then Title &= "|" & CStr(Msg.GetValue(Dlg))
                 Dlg.Close()
               End Sub)
    Assert.StartsWith("Numeric Evaluation", Title)
    Assert.Contains("Sum: 12", Title)
    Assert.Contains("Avg: 4", Title)
  End Sub

  ''' <summary>AnnChgTxt: the picked text is edited in the text dialog; OK writes it back with new lines as \P.</summary>
  <Fact>
  Public Sub ValueEditWritesDialogText()
    Dim Dwg As New AnnDrawing
    Drawing.WithDialog(Sub() Drawing.Feed(Dwg.MtextId.Handle.ToString & vbLf, AddressOf AnnCmdUtils.ValueEdit),
               Sub(Dlg)
                 Ctl(Dlg, "TxtBox").Text &= vbCrLf & "line 2"
                 CType(Ctl(Dlg, "Accept"), System.Windows.Forms.Button).PerformClick()
               End Sub)
    Assert.Equal("two Words\Pline 2", Dwg.TextOf(Dwg.MtextId))
  End Sub

  ''' <summary>AnnCntOcc: each word is listed with how often it occurs.</summary>
  <Fact>
  Public Sub CountOccurancesListsWords()
    Dim Dwg As New AnnDrawing
    SetText(Dwg, Dwg.TextId, "two two")
    Dim Out As String = Drawing.Feed(Dwg.Texts & vbLf, AddressOf AnnCmdUtils.CountOccurances)
    Assert.Matches("TWO\s+3", Out)
    Assert.Matches("WORDS\s+1", Out)
  End Sub

  ''' <summary>AnnRotIns: texts turn about their own insertion points by the angle.</summary>
  <Fact>
  Public Sub RotateAtInsTurnsTexts()
    Dim Dwg As New AnnDrawing
    Drawing.Feed(Dwg.Texts & vbLf & "90" & vbLf, AddressOf AnnCmdUtils.RotateAtIns)
    Assert.Equal(Math.PI / 2, Dwg.Open(Of DBText)(Dwg.TextId).Rotation, 6)
    Assert.Equal(New Point3d(20, 0, 0), Dwg.Open(Of DBText)(Dwg.TextId).Position)
    Assert.Equal(Math.PI / 2, Dwg.Open(Of MText)(Dwg.MtextId).Rotation, 6)
    Dim DimId As ObjectId = Drawing.Add(Dwg, New AlignedDimension(New Point3d(0, 0, 0), New Point3d(5, 0, 0), New Point3d(0, 2, 0), "", ObjectId.Null))
    Drawing.Feed(DimId.Handle.ToString & vbLf & "90" & vbLf, AddressOf AnnCmdUtils.RotateAtIns)
    Assert.Equal(Math.PI / 2, Dwg.Open(Of AlignedDimension)(DimId).TextRotation, 6)
  End Sub

  ''' <summary>AnnMinSiz: a multiline text's box is set to the size of its text ("two Words", 9 letters at height 1) times the factor (default 1.01).</summary>
  <Fact>
  Public Sub SetMinSizeFitsBox()
    Dim Dwg As New AnnDrawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.MtextId, OpenMode.ForWrite), MText).Width = 50
      Tr.Commit()
    End Using
    Drawing.Feed(Dwg.MtextId.Handle.ToString & vbLf & vbLf, AddressOf AnnCmdUtils.SetMinSize)
    Dim Mt As MText = Dwg.Open(Of MText)(Dwg.MtextId)
    Assert.Equal(9 * 1.01, Mt.Width, 6)
    Assert.Equal(1 * 1.01, Mt.Height, 6)
  End Sub

  ''' <summary>AnnStyDis: an inline font code becomes a text style of that font (made once) and leaves the text.</summary>
  <Fact>
  Public Sub StyleDisEmbedMakesStyle()
    Dim Dwg As New AnnDrawing
    SetText(Dwg, Dwg.MtextId, "\fArial|b1|i0|c0|p34;Note")
    Drawing.Feed(Dwg.MtextId.Handle.ToString & vbLf, AddressOf AnnCmdUtils.StyleDisEmbed)
    Dim Mt As MText = Dwg.Open(Of MText)(Dwg.MtextId)
    Assert.Equal("Note", Mt.Contents)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Assert.Equal("ArialBold", CType(Tr.GetObject(Mt.TextStyleId, OpenMode.ForRead), TextStyleTableRecord).Name)
    End Using
  End Sub

  ''' <summary>A second multiline text in the test drawing, linked (DSTP_EXTMTXT xdata) to the file.</summary>
  Private Shared Function LinkedMtext(Dwg As AnnDrawing, FilNam As String) As ObjectId
    Dim Id As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Id = Ms.AppendEntity(New MText With {.Location = New Point3d(0, 20, 0), .TextHeight = 1, .Contents = "old"})
      Tr.Commit()
    End Using
    GenOther.ObjXdataAddX(Id.Handle.Value, "DSTP_EXTMTXT", New Short() {1001, 1000}, New Object() {"DSTP_EXTMTXT", FilNam})
    Return Id
  End Function

  ''' <summary>MtxExtUpd: a linked text is read again from its file; a link to a missing file is reported; unlinked texts are not taken.</summary>
  <Fact>
  Public Sub ExtUpdSelReadsLinkedFile()
    Dim Dwg As New AnnDrawing
    Dim FilNam As String = Path.GetTempFileName
    File.WriteAllText(FilNam, "from file")
    Try
      Dim Lnk As ObjectId = LinkedMtext(Dwg, FilNam)
      Dim Bad As ObjectId = LinkedMtext(Dwg, FilNam & ".none")
      Dim Out As String = Drawing.Feed(Dwg.MtextId.Handle.ToString & " " & Lnk.Handle.ToString & " " & Bad.Handle.ToString & vbLf, AddressOf MtxCmdUtils.ExtUpdSel)
      Assert.Equal("from file", Dwg.TextOf(Lnk))
      Assert.Equal("two Words", Dwg.TextOf(Dwg.MtextId))
      Assert.Contains("DS> Error [" & Bad.Handle.Value & "] Failed To Update.", Out)
      Assert.DoesNotContain("[" & Lnk.Handle.Value & "]", Out)
    Finally
      File.Delete(FilNam)
    End Try
  End Sub

  ''' <summary>MtxExtRep: the linked path is edited (the text is not reloaded).</summary>
  <Fact>
  Public Sub ExtReplaceEditsLinkPath()
    Dim Dwg As New AnnDrawing
    Dim Lnk As ObjectId = LinkedMtext(Dwg, "/data/Old/a.txt")
    Drawing.Feed(Lnk.Handle.ToString & vbLf & "Old" & vbLf & "New" & vbLf, AddressOf MtxCmdUtils.ExtReplace)
    Dim Flg() As Short = Nothing, Val() As Object = Nothing
    Assert.True(GenOther.ObjXdataGetX(Lnk.Handle.Value, "DSTP_EXTMTXT", Flg, Val))
    Assert.Equal("/data/New/a.txt", CStr(Val(1)))
    Assert.Equal("old", Dwg.TextOf(Lnk))
  End Sub

  ''' <summary>MtxExtRem: the link goes, the text stays.</summary>
  <Fact>
  Public Sub ExtRemoveDropsLink()
    Dim Dwg As New AnnDrawing
    Dim Lnk As ObjectId = LinkedMtext(Dwg, "/data/a.txt")
    Drawing.Feed(Lnk.Handle.ToString & vbLf, AddressOf MtxCmdUtils.ExtRemove)
    Dim Flg() As Short = Nothing, Val() As Object = Nothing
    Assert.False(GenOther.ObjXdataGetX(Lnk.Handle.Value, "DSTP_EXTMTXT", Flg, Val))
    Assert.Equal("old", Dwg.TextOf(Lnk))
  End Sub

  ''' <summary>MtxModCmd: Scale scales each multiline text about its insertion point; a factor of 1 has nothing to do.</summary>
  <Fact>
  Public Sub ModifyScalesMtext()
    Dim Dwg As New AnnDrawing
    Drawing.Feed(Dwg.MtextId.Handle.ToString & vbLf & "Scale" & vbLf & "2" & vbLf, AddressOf MtxCmdUtils.Modify)
    Dim Mt As MText = Dwg.Open(Of MText)(Dwg.MtextId)
    Assert.Equal(2.0, Mt.TextHeight, 6)
    Assert.Equal(New Point3d(0, 10, 0), Mt.Location)
    Dim Out As String = Drawing.Feed(Dwg.MtextId.Handle.ToString & vbLf & "Scale" & vbLf & "1" & vbLf, AddressOf MtxCmdUtils.Modify)
    Assert.Contains("DS> Nothing To Do !!!", Out)
  End Sub

  ''' <summary>MtxJoiLin: picked texts join the base multiline text and are erased; the base itself is refused, and so is a single-line text as the base (the prompt asks again).</summary>
  <Fact>
  Public Sub JoinLinesAppendsTexts()
    Dim Dwg As New AnnDrawing
    Dim Out As String = Drawing.Feed("1-Return" & vbLf & Dwg.MtextId.Handle.ToString & vbLf & Dwg.MtextId.Handle.ToString & vbLf & Dwg.TextId.Handle.ToString & vbLf & vbLf, AddressOf MtxCmdUtils.JoinLines)
    Assert.Contains("DS> Cannnot Use Base Mtext Object !!!", Out)
    Assert.Equal("two Words\PABC", Dwg.TextOf(Dwg.MtextId))
    Assert.True(Dwg.TextId.IsErased)
    Dim TxtId As ObjectId = Drawing.Add(Dwg, New DBText With {.Height = 1, .TextString = "DEF"})
    Drawing.Feed("Space" & vbLf & TxtId.Handle.ToString & vbLf & Dwg.MtextId.Handle.ToString & vbLf & TxtId.Handle.ToString & vbLf & vbLf, AddressOf MtxCmdUtils.JoinLines)
    Assert.Equal("two Words\PABC DEF", Dwg.TextOf(Dwg.MtextId))
  End Sub

  ''' <summary>MtxMulFmt: the command says it is not supported here.</summary>
  <Fact>
  Public Sub MultiFormatRefuses()
    Dim Msg As String = ""
    Drawing.WithDialog(AddressOf MtxCmdUtils.MultiFormat,
               Sub(Dlg)
                 Dim Fld As Reflection.FieldInfo = Dlg.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                 Msg = CStr(Fld.GetValue(Dlg))
                 Dlg.Close()
               End Sub)
    Assert.Equal("Function UnSupported on Current CAD Engine/Version", Msg)
  End Sub


  ''' <summary>Answers a file dialog (Mono's own form): the file name typed in, then Open or Save.</summary>
  Private Shared Sub AnswerFile(Dlg As System.Windows.Forms.Form, FilNam As String)
    ' The dialog fills its controls after it shows: wait (up to 10 s) until its name box and button stand.
    Dim Until As Date = Now.AddSeconds(10)
    Do
      System.Windows.Forms.Application.DoEvents()
      Threading.Thread.Sleep(50)
      Dim All As New List(Of System.Windows.Forms.Control)
      Dim Walk As Action(Of System.Windows.Forms.Control) = Nothing
      Walk = Sub(C)
               All.Add(C)
               For Each Ch As System.Windows.Forms.Control In C.Controls
                 Walk(Ch)
               Next
             End Sub
      Walk(Dlg)
      Dim Box = All.OfType(Of System.Windows.Forms.ComboBox).FirstOrDefault(Function(C) C.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown AndAlso C.GetType Is GetType(System.Windows.Forms.ComboBox))
      Dim Btn = All.OfType(Of System.Windows.Forms.Button).FirstOrDefault(Function(B) B.Text = "Save" OrElse B.Text = "Open")
      If Box IsNot Nothing AndAlso Btn IsNot Nothing AndAlso Btn.IsHandleCreated Then
        Box.Text = FilNam
        Btn.PerformClick()
        Return
      End If
    Loop While Now < Until
    Throw New TimeoutException("file dialog not ready")
  End Sub

  ''' <summary>MtxExtLnk: the text is written to the file chosen and linked to it.</summary>
  <Fact>
  Public Sub ExtLinkWritesAndLinksFile()
    Dim Dwg As New AnnDrawing
    Dim FilNam As String = Path.Combine(Drawing.DialogFolder(Path.Combine(Path.GetTempPath, "zalvavio-tests-textlinks")), "link.txt")
    File.Delete(FilNam)
    Try
      Drawing.WithDialog(Sub() Drawing.Feed(Dwg.MtextId.Handle.ToString & vbLf, AddressOf MtxCmdUtils.ExtLink), Sub(Dlg) AnswerFile(Dlg, FilNam), "DialogForm")
      Assert.Equal("two Words", File.ReadAllText(FilNam))
      Dim Flg() As Short = Nothing, Val() As Object = Nothing
      Assert.True(GenOther.ObjXdataGetX(Dwg.MtextId.Handle.Value, "DSTP_EXTMTXT", Flg, Val))
      Assert.Equal(FilNam, CStr(Val(1)))
    Finally
      File.Delete(FilNam)
    End Try
  End Sub

  ''' <summary>MtxExtPlc: a new multiline text of the file's text is placed at the point, as wide as the two points are apart, and linked.</summary>
  <Fact>
  Public Sub ExtPlacePlacesLinkedText()
    Dim Dwg As New AnnDrawing
    Dim FilNam As String = Path.Combine(Drawing.DialogFolder(Path.Combine(Path.GetTempPath, "zalvavio-tests-textlinks")), "place.txt")
    File.WriteAllText(FilNam, "placed")
    Try
      Drawing.WithDialog(Sub() Drawing.Feed("0,0" & vbLf & "3,4" & vbLf, AddressOf MtxCmdUtils.ExtPlace), Sub(Dlg) AnswerFile(Dlg, FilNam), "DialogForm")
      Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
        Dim Mt As MText = Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of MText).Single(Function(M) M.Contents = "placed")
        Assert.Equal(5.0, Mt.Width, 6)
        Assert.Equal(Math.Atan2(4, 3), Mt.Rotation, 6)
        Assert.Equal(FilNam, CStr(Mt.GetXDataForApplication("DSTP_EXTMTXT").AsArray(1).Value))
      End Using
    Finally
      File.Delete(FilNam)
    End Try
  End Sub

  ''' <summary>MtxExtChg: the link is pointed at the file chosen and the text read from it.</summary>
  <Fact>
  Public Sub ExtChangeRepointsLink()
    Dim Dwg As New AnnDrawing
    Dim FilNam As String = Path.Combine(Drawing.DialogFolder(Path.Combine(Path.GetTempPath, "zalvavio-tests-textlinks")), "change.txt")
    File.WriteAllText(FilNam, "changed")
    Try
      Dim Lnk As ObjectId = LinkedMtext(Dwg, Path.Combine(Path.GetDirectoryName(FilNam), "gone.txt"))
      Drawing.WithDialog(Sub() Drawing.Feed(Lnk.Handle.ToString & vbLf, AddressOf MtxCmdUtils.ExtChange), Sub(Dlg) AnswerFile(Dlg, FilNam), "DialogForm")
      Assert.Equal("changed", Dwg.TextOf(Lnk))
      Dim Flg() As Short = Nothing, Val() As Object = Nothing
      GenOther.ObjXdataGetX(Lnk.Handle.Value, "DSTP_EXTMTXT", Flg, Val)
      Assert.Equal(FilNam, CStr(Val(1)))
    Finally
      File.Delete(FilNam)
    End Try
  End Sub

  ''' <summary>AnnAliSeg: Move/Midpoint, then the picked segment: texts turn to the segment and move to its middle.</summary>
  <Fact>
  Public Sub AlignSegmentAlignsToSegment()
    Dim Dwg As New AnnDrawing
    Drawing.Feed(Dwg.Texts & vbLf & "Move" & vbLf & "Midpoint" & vbLf & Dwg.LineId.Handle.ToString & " 8,0,4" & vbLf, AddressOf AnnCmdUtils.AlignSegment)
    Dim Tx As DBText = Dwg.Open(Of DBText)(Dwg.TextId)
    Assert.Equal(New Point3d(5, 0, 2.5), Tx.Position)
    Assert.Equal(0.0, Tx.Rotation, 6)
    Assert.Equal(New Point3d(5, 0, 2.5), Dwg.Open(Of MText)(Dwg.MtextId).Location)
  End Sub

  ''' <summary>AnnFndLin: a line is drawn from the base point to each annotation whose text matches.</summary>
  <Fact>
  Public Sub FindWithLineDrawsLinesToMatches()
    Dim Dwg As New AnnDrawing
    Drawing.Feed(Dwg.Texts & vbLf & "^tw" & vbLf & "1,1" & vbLf, AddressOf AnnCmdUtils.FindWithLine)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Lns As List(Of Line) = Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of Line).ToList
      Assert.Equal(2, Lns.Count)
      Assert.Equal(New Point3d(1, 1, 0), Lns(1).StartPoint)
      Assert.Equal(New Point3d(0, 10, 0), Lns(1).EndPoint)
    End Using
  End Sub

  ''' <summary>AnnHndCpy: each text goes to the clipboard under its handle, and AnnHndPst gives each back as it was.</summary>
  <Fact>
  Public Sub HandleCopyPutsTextsOnClipboard()
    Dim Dwg As New AnnDrawing
    Dim Out As String = Drawing.Feed("Normal" & vbLf & Dwg.Texts & vbLf, AddressOf AnnCmdUtils.HandleCopy)
    Assert.Contains("DS> (2) Annotation Objects Copied to Clipboard", Out)
    ' One entry a line, joined by CRLF (none after the last), as HandlePaste splits them.
    Assert.Equal("*" & Dwg.TextId.Handle.Value & "*" & vbCrLf & "ABC" & vbCrLf & "*" & Dwg.MtextId.Handle.Value & "*" & vbCrLf & "two Words",
                 System.Windows.Forms.Clipboard.GetText)
    Drawing.Feed("", AddressOf AnnCmdUtils.HandlePaste)
    Assert.Equal("two Words", Dwg.TextOf(Dwg.MtextId))
  End Sub

  ''' <summary>AnnHndPst: the clipboard's texts go back to the objects of their handles; an unknown handle is counted as an error; an empty clipboard says so.</summary>
  <Fact>
  Public Sub HandlePasteWritesTextsBack()
    Dim Dwg As New AnnDrawing
    System.Windows.Forms.Clipboard.Clear()
    Assert.Equal("Clipboard Does Not Contain Text", Drawing.MessageOf(Sub() Drawing.Feed("", AddressOf AnnCmdUtils.HandlePaste)))
    System.Windows.Forms.Clipboard.SetText("*" & Dwg.TextId.Handle.Value & "*" & vbCrLf & "NEW" & vbCrLf & "*" & Dwg.MtextId.Handle.Value & "*" & vbCrLf & "a" & vbCrLf & "b" & vbCrLf & "*99999*" & vbCrLf & "x" & vbCrLf)
    Dim Out As String = Drawing.Feed("", AddressOf AnnCmdUtils.HandlePaste)
    Assert.Equal("NEW", Dwg.TextOf(Dwg.TextId))
    Assert.Equal("a\Pb", Dwg.TextOf(Dwg.MtextId))
    Assert.Contains("DS> (1) Errors Occurred During Paste !!!", Out)
    Dim Ldr As New MLeader
    Ldr.MText = New MText With {.Contents = "old"}
    Dim LdrId As ObjectId = Drawing.Add(Dwg, Ldr)
    System.Windows.Forms.Clipboard.SetText("*" & LdrId.Handle.Value & "*" & vbCrLf & "NEW")
    Drawing.Feed("", AddressOf AnnCmdUtils.HandlePaste)
    Assert.Equal("NEW", Dwg.Open(Of MLeader)(LdrId).MText.Contents)
  End Sub

  ''' <summary>AnnCpyClp: the picked texts go to the clipboard in pick order.</summary>
  <Fact>
  Public Sub ValueClipCopiesInPickOrder()
    Dim Dwg As New AnnDrawing
    Dim Out As String = Drawing.Feed(Dwg.MtextId.Handle.ToString & vbLf & Dwg.TextId.Handle.ToString & vbLf & vbLf, AddressOf AnnCmdUtils.ValueClip)
    Assert.Contains("ready to paste", Out)
    Assert.Equal("two Words" & vbCrLf & "ABC" & vbCrLf, System.Windows.Forms.Clipboard.GetText)
  End Sub

  ''' <summary>AnnIncCpy: each copy of a number text placed carries the number raised by the increment again.</summary>
  <Fact>
  Public Sub IncrementCopyPlacesIncreasedCopies()
    Dim Dwg As New AnnDrawing
    SetText(Dwg, Dwg.MtextId, "10")
    Drawing.Feed("Increment" & vbLf & "5" & vbLf, AddressOf AnnCmdUtils.IncrementCopy)
    Drawing.Feed(Dwg.MtextId.Handle.ToString & " 0,10" & vbLf & "0,20" & vbLf & "0,30" & vbLf & vbLf, AddressOf AnnCmdUtils.IncrementCopy)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Mts As List(Of MText) = Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of MText).ToList
      Assert.Equal({"10", "15", "20"}, Mts.Select(Function(M) M.Contents).ToArray)
      Assert.Equal(New Point3d(0, 30, 0), Mts(2).Location)
    End Using
  End Sub

  ''' <summary>AnnRedAlo: the picked text is what gets said (on standard output, the speech stand-in's).</summary>
  <Fact>
  Public Sub ReadAloudSaysPickedText()
    Dim Dwg As New AnnDrawing
    Assert.EndsWith(vbLf & "ABC" & Environment.NewLine, Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf, AddressOf AnnCmdUtils.ReadAloud))
  End Sub

  ''' <summary>AnnRedAlo: a line picked is no annotation.</summary>
  <Fact>
  Public Sub ReadAloudRefusesLine()
    Dim Dwg As New AnnDrawing
    Assert.Contains("does not appear to be an annotation", Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, AddressOf AnnCmdUtils.ReadAloud))
  End Sub

  ''' <summary>Clicks the dialog's button (the dialog shown, as the command shows it) with the command line answered by the lines given.</summary>
  Private Shared Function Click(Frm As System.Windows.Forms.Form, Btn As String, Optional Answers As String = "") As String
    If Not Frm.Visible Then Frm.Show()
    Return Drawing.Feed(Answers, Sub() CType(Ctl(Frm, Btn), System.Windows.Forms.Button).PerformClick())
  End Function

  ''' <summary>AnnFndRep: the pattern is replaced in the picked texts, case ignored; Accept with nothing picked says so.</summary>
  <Fact>
  Public Sub FindReplaceReplacesPattern()
    Dim Dwg As New AnnDrawing
    Using Frm As New AnnFindReplace
      Dim Msg As String = ""
      Frm.Show()
      Drawing.WithDialog(Sub() CType(Ctl(Frm, "Accept"), System.Windows.Forms.Button).PerformClick(),
                 Sub(Dlg)
                   Msg = CStr(Dlg.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Dlg))
                   Dlg.Close()
                 End Sub)
      Assert.Equal("No Objects Selected !", Msg)
      Click(Frm, "ObjSel", Dwg.Texts & vbLf)
      CType(Ctl(Frm, "IgnCas"), System.Windows.Forms.CheckBox).Checked = True
      Ctl(Frm, "SngPat").Text = "W(OR)?"
      Ctl(Frm, "SngRep").Text = "x"
      Click(Frm, "Accept")
    End Using
    Assert.Equal("ABC", Dwg.TextOf(Dwg.TextId))
    Assert.Equal("txo xds", Dwg.TextOf(Dwg.MtextId))
  End Sub

  ''' <summary>AnnFndRep: on the Multiple page, the grid's bar adds rows, deletes the row picked and clears the grid.</summary>
  <Fact>
  Public Sub FindReplaceBarEditsMultipleGrid()
    Dim Dwg As New AnnDrawing
    Drawing.WithDialog(Sub() Bricscad.ApplicationServices.Application.ShowModalDialog(New AnnFindReplace),
                       Sub(Dlg)
                         CType(Ctl(Dlg, "TabCon"), System.Windows.Forms.TabControl).SelectedTab = Ctl(Dlg, "MulPag")
                         Dim Grd As System.Windows.Forms.DataGridView = Ctl(Dlg, "MulGrd")
                         Dim Prs = Sub(Nam As String) CType(Drawing.Ctl(Dlg, Nam), System.Windows.Forms.ToolStripItem).PerformClick()
                         Dim Rows = Function() Grd.Rows.Cast(Of System.Windows.Forms.DataGridViewRow).Count(Function(R) Not R.IsNewRow)
                         Dim Cnt As Integer = Rows()
                         Prs("CmdAdd") : Prs("CmdAdd")
                         Assert.Equal(Cnt + 2, Rows())
                         Grd.CurrentCell = Grd(0, 0)
                         Prs("CmdDel")
                         Assert.Equal(Cnt + 1, Rows())
                         Prs("CmdClr")
                         Assert.Equal(0, Rows())
                         Dlg.Close()
                       End Sub)
  End Sub

  ''' <summary>AnnIncFil: the picked annotations get prefix, number and suffix, the number rising by the increment after each pick.</summary>
  <Fact>
  Public Sub IncrFillNumbersPicks()
    Dim Dwg As New AnnDrawing
    Using Frm As New AnnIncrFill
      Frm.Show()
      Ctl(Frm, "PreTxt").Text = "N-" : Ctl(Frm, "SufTxt").Text = "" : Ctl(Frm, "BegTxt").Text = "7"
      Ctl(Frm, "IncTxt").Text = "2" : Ctl(Frm, "RepTxt").Text = "1" : Ctl(Frm, "DecTxt").Text = "0"
      Click(Frm, "Accept", Dwg.TextId.Handle.ToString & vbLf & Dwg.MtextId.Handle.ToString & vbLf & "*cancel*" & vbLf)
    End Using
    Assert.Equal("N-7", Dwg.TextOf(Dwg.TextId))
    Assert.Equal("N-9", Dwg.TextOf(Dwg.MtextId))
  End Sub

  ''' <summary>AnnNumWords: texts that are numbers are written out in words, in the case chosen; other texts stay.</summary>
  <Fact>
  Public Sub NumWordsWritesNumbersOut()
    Dim Dwg As New AnnDrawing
    SetText(Dwg, Dwg.TextId, "12")
    Using Frm As New AnnNumWords
      Click(Frm, "ObjSel", Dwg.Texts & vbLf)
      CType(Ctl(Frm, "CasUpp"), System.Windows.Forms.RadioButton).Checked = True
      Click(Frm, "Accept")
    End Using
    Assert.Equal("TWELVE", Dwg.TextOf(Dwg.TextId).TrimEnd)
    Assert.Equal("two Words", Dwg.TextOf(Dwg.MtextId))
  End Sub

  ''' <summary>AnnStrCod: the chosen format codes are stripped from the picked multiline texts.</summary>
  <Fact>
  Public Sub StripCodesRemovesChosenCodes()
    Dim Dwg As New AnnDrawing
    SetText(Dwg, Dwg.MtextId, "{\C1;red} \H2x;big")
    Using Frm As New AnnStripCodes
      Click(Frm, "ObjSel", Dwg.MtextId.Handle.ToString & vbLf)
      For Each Nam As String In {"TabCod", "HgtCod", "FntCod", "UndCod", "OvrCod", "OblCod", "TrkCod", "WidCod", "ParCod", "NonBrk", "LinFed", "AliVal", "StaCod"}
        CType(Ctl(Frm, Nam), System.Windows.Forms.CheckBox).Checked = False
      Next
      CType(Ctl(Frm, "ColCod"), System.Windows.Forms.CheckBox).Checked = True
      Click(Frm, "Accept")
    End Using
    Dim Txt As String = Dwg.TextOf(Dwg.MtextId)
    Assert.DoesNotContain("\C1;", Txt)
    Assert.Contains("\H2x;big", Txt)
  End Sub

  ''' <summary>A dialog's member by name (its Friend controls and tool strip items).</summary>
  Private Shared Function Member(Frm As Object, Nam As String) As Object
    Return Frm.GetType.GetProperty(Nam, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(Frm)
  End Function

  ''' <summary>AnnGenNot: Place Mtext puts the note's text at the first point, as wide as the two points are apart; an empty note says so.</summary>
  <Fact>
  Public Sub GenNotesPlacesNote()
    Dim Dwg As New AnnDrawing
    Using Frm As New AnnGenNotes
      Frm.Show()
      Dim Prc As System.Windows.Forms.ToolStripButton = Member(Frm, "CmdPrc")
      Assert.Equal("No Text Content", Drawing.MessageOf(Sub() Prc.PerformClick()))
      CType(Member(Frm, "UseSty"), System.Windows.Forms.ToolStripButton).Checked = False
      CType(Member(Frm, "CmdLst"), System.Windows.Forms.ToolStripComboBox).Text = "Place Mtext"
      CType(Member(Frm, "RtfBox"), System.Windows.Forms.RichTextBox).Text = "General note"
      Drawing.Feed("30,0" & vbLf & "30,8" & vbLf, Sub() Prc.PerformClick())
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Mt As MText = Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of MText).Single(Function(M) M.Text = "General note")
      Assert.Equal(New Point3d(30, 0, 0), Mt.Location)
      Assert.Equal(8.0, Mt.Width, 6)
    End Using
  End Sub

  ''' <summary>AnnEdtMul: the picked annotations' texts are listed; OK writes back the rows changed.</summary>
  <Fact>
  Public Sub EditMultiWritesChangedRows()
    Dim Dwg As New AnnDrawing
    Dim Out As String
    Using Frm As New AnnEditMulti
      Click(Frm, "ObjSel", Dwg.Texts & vbLf)
      Dim Grd As System.Windows.Forms.DataGridView = Ctl(Frm, "TxtGrd")
      Assert.Equal({"ABC", "two Words"}, Grd.Rows.Cast(Of System.Windows.Forms.DataGridViewRow).Select(Function(R) CStr(R.Cells("ObjTxt").Value)).ToArray)
      Grd.Rows(1).Cells("ObjTxt").Value = "three"
      Out = Click(Frm, "Accept")
    End Using
    Assert.Contains("DS> (1) Annotation Objects Changed", Out)
    Assert.Equal("ABC", Dwg.TextOf(Dwg.TextId))
    Assert.Equal("three", Dwg.TextOf(Dwg.MtextId))
  End Sub

  ''' <summary>AnnEncTxt: texts are encrypted with the password and decrypted with it again; a wrong password leaves them and says so.</summary>
  <Fact>
  Public Sub EncryptRoundTrips()
    Dim Dwg As New AnnDrawing
    Dim Run As Func(Of String, Boolean, String) = Function(Pas, Enc)
                                                    Using Frm As New AnnEncrypt
                                                      Click(Frm, "ObjSel", Dwg.Texts & vbLf)
                                                      Ctl(Frm, "PasTxt").Text = Pas
                                                      CType(Ctl(Frm, If(Enc, "ModEnc", "ModDec")), System.Windows.Forms.RadioButton).Checked = True
                                                      Return Click(Frm, "Accept")
                                                    End Using
                                                  End Function
    Run("secret", True)
    Dim Cip As String = Dwg.TextOf(Dwg.TextId)
    Assert.NotEqual("ABC", Cip)
    Assert.Contains("DS> (2) Objects Could Not Be Decrypted !!!", Run("wrong", False))
    Assert.Equal(Cip, Dwg.TextOf(Dwg.TextId))
    Run("secret", False)
    Assert.Equal("ABC", Dwg.TextOf(Dwg.TextId))
    Assert.Equal("two Words", Dwg.TextOf(Dwg.MtextId))
  End Sub

  ''' <summary>AnnSurAdd: a rectangle is drawn round the picked text, out by the buffer on every side, and closed; an ellipse has its major axis along the text, out by the buffer, and the box's height to width as its ratio; frames take the colour set.</summary>
  <Fact>
  Public Sub SurroundFramesText()
    Dim Dwg As New AnnDrawing
    Dim TxtExt As Extents3d = Dwg.Open(Of DBText)(Dwg.TextId).GeometricExtents
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Lt As LayerTable = Tr.GetObject(Dwg.Doc.Database.LayerTableId, OpenMode.ForWrite)
      Dim Lay As New LayerTableRecord With {.Name = "Fill"}
      Lt.Add(Lay) : Tr.AddNewlyCreatedDBObject(Lay, True)
      Tr.Commit()
    End Using
    For Each Opt As String In {"BasRec", "EllSur"}
      Using Frm As New AnnSurround
        Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf, Sub() Frm.Show())
        CType(Ctl(Frm, Opt), System.Windows.Forms.RadioButton).Checked = True
        CType(Ctl(Frm, "BufDis"), System.Windows.Forms.NumericUpDown).Value = 0.5D
        ' The rectangle gets a solid fill on the chosen fill layer.
        CType(Ctl(Frm, "IntTog"), System.Windows.Forms.CheckBox).Checked = (Opt = "BasRec")
        CType(Ctl(Frm, "IntWip"), System.Windows.Forms.CheckBox).Checked = False
        Ctl(Frm, "IntLst").Text = "Fill"
        CType(Ctl(Frm, "GrpRes"), System.Windows.Forms.CheckBox).Checked = False
        Ctl(Frm, "ColTxt").Text = "Red"
        Click(Frm, "Accept")
      End Using
    Next
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Pl As Polyline = Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of Polyline).Single
      Assert.True(Pl.Closed)
      Assert.Equal(1, Pl.ColorIndex)
      Assert.Equal(4, Pl.NumberOfVertices)
      Assert.True(Pl.GeometricExtents.MinPoint.DistanceTo(TxtExt.MinPoint - New Vector3d(0.5, 0.5, 0)) < 0.000001)
      Assert.True(Pl.GeometricExtents.MaxPoint.DistanceTo(New Point3d(TxtExt.MaxPoint.X + 0.5, TxtExt.MaxPoint.Y + 0.5, 0)) < 0.000001)
      Dim Ell As Ellipse = Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of Ellipse).Single
      Dim TxtSiz As Vector3d = TxtExt.MinPoint.GetVectorTo(TxtExt.MaxPoint)
      Assert.Equal(TxtSiz.X / 2 + 0.5, Ell.MajorAxis.X, 6)
      Assert.Equal(0, Ell.MajorAxis.Y, 6)
      Assert.Equal(TxtSiz.Y / TxtSiz.X, Ell.RadiusRatio, 6)
      Assert.Equal("Fill", Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of Hatch).Single.Layer)
    End Using
  End Sub

  ''' <summary>AnnStyMrg: texts of the source style move to the target style and the source is purged; a target among the sources is refused.</summary>
  <Fact>
  Public Sub StyleMergeMovesTextsToTarget()
    Dim Dwg As New AnnDrawing
    Dim OldId, StdId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim StyTbl As TextStyleTable = Tr.GetObject(Dwg.Doc.Database.TextStyleTableId, OpenMode.ForWrite)
      OldId = StyTbl.Add(New TextStyleTableRecord With {.Name = "Old", .FileName = "arial.ttf"})
      Tr.AddNewlyCreatedDBObject(Tr.GetObject(OldId, OpenMode.ForRead), True)
      StdId = StyTbl("Standard")
      CType(Tr.GetObject(Dwg.TextId, OpenMode.ForWrite), DBText).TextStyleId = OldId
      ' The drawing's table styles made anew: a "Standard" style whose data rows use Old.
      Dim Nod As DBDictionary = Tr.GetObject(Dwg.Doc.Database.NamedObjectsDictionaryId, OpenMode.ForWrite)
      Dim TsDic As New DBDictionary
      Nod.SetAt("ACAD_TABLESTYLE", TsDic)
      Tr.AddNewlyCreatedDBObject(TsDic, True)
      Dim Ts As New TableStyle
      TsDic.SetAt("Standard", Ts)
      Tr.AddNewlyCreatedDBObject(Ts, True)
      Ts.SetTextStyle(OldId, RowType.DataRow)
      Tr.Commit()
    End Using
    Dim Fils() As String = {"c", "a", "b"}.Select(Function(N) IO.Path.Combine(IO.Path.GetTempPath, "StyMrg" & N & ".dwg")).ToArray
    Dwg.Doc.Database.SaveAs(Fils(1), DwgVersion.Current) : Dwg.Doc.Database.SaveAs(Fils(2), DwgVersion.Current)
    Using Frm As New AnnStyleMerge
      Frm.Show()
      Dim Src As System.Windows.Forms.ListBox = Ctl(Frm, "SrcLst")
      Src.SelectedItems.Add("Old")
      Ctl(Frm, "TarLst").Text = "Old"
      Assert.Equal("Target Style Included in Source List", Drawing.MessageOf(Sub() CType(Ctl(Frm, "Accept"), System.Windows.Forms.Button).PerformClick()))
      Ctl(Frm, "TarLst").Text = "Standard"
      CType(Ctl(Frm, "PrcSng"), System.Windows.Forms.RadioButton).Checked = True
      CType(Ctl(Frm, "PurSty"), System.Windows.Forms.CheckBox).Checked = True
      Click(Frm, "Accept")
    End Using
    Assert.Equal(StdId, Dwg.Open(Of DBText)(Dwg.TextId).TextStyleId)
    Assert.True(OldId.IsErased)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim TsDic As DBDictionary = Tr.GetObject(Dwg.Doc.Database.TableStyleDictionaryId, OpenMode.ForRead)
      Assert.Equal(StdId, CType(Tr.GetObject(TsDic.GetAt("Standard"), OpenMode.ForRead), TableStyle).TextStyle(RowType.DataRow))
    End Using
    ' Drawing files, the first without Old: Old is merged and purged in each of the others.
    Dwg.Doc.Database.SaveAs(Fils(0), DwgVersion.Current)
    ' The last file's own DIMTXSTY is Old: it is moved to Standard, so Old is purged there too.
    Using Db As New Database(False, True)
      Db.ReadDwgFile(Fils(2), IO.FileShare.ReadWrite, False, Nothing)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Db.Dimtxsty = CType(Tr.GetObject(Db.TextStyleTableId, OpenMode.ForRead), TextStyleTable)("Old")
      End Using
      Db.SaveAs(Fils(2), DwgVersion.Current)
    End Using
    Using Frm As New AnnStyleMerge
      Frm.Show()
      Dim Src As System.Windows.Forms.ListBox = Ctl(Frm, "SrcLst")
      Src.Items.Add("Old") : Src.SelectedItems.Add("Old")
      Ctl(Frm, "TarLst").Text = "Standard"
      CType(Ctl(Frm, "PrcMul"), System.Windows.Forms.RadioButton).Checked = True
      CType(Ctl(Frm, "PurSty"), System.Windows.Forms.CheckBox).Checked = True
      CType(Ctl(Frm, "FilLst"), System.Windows.Forms.ListBox).Items.AddRange(Fils)
      Click(Frm, "Accept")
    End Using
    For Each Fil As String In Fils
      Using Db As New Database(False, True)
        Db.ReadDwgFile(Fil, IO.FileShare.ReadWrite, False, Nothing)
        Using Tr As Transaction = Db.TransactionManager.StartTransaction
          Assert.False(CType(Tr.GetObject(Db.TextStyleTableId, OpenMode.ForRead), TextStyleTable).Has("Old"))
        End Using
      End Using
    Next
  End Sub

  ''' <summary>AnnFldCom: Total places a multiline text whose field adds up the picked texts; AnnFldUpd then updates it when they change, and evaluates an insert's attribute that holds a field of the text.</summary>
  <Fact>
  Public Sub CombineTotalsAndUpdateAllRefreshes()
    Dim Dwg As New AnnDrawing
    SetText(Dwg, Dwg.TextId, "2")
    SetText(Dwg, Dwg.MtextId, "3.5")
    Drawing.Feed("Total" & vbLf & Dwg.Texts & vbLf & "0,30" & vbLf & "10,30" & vbLf, AddressOf FldCmdUtils.Combine)
    Dim SumId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Mt As MText = Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of MText).Single(Function(M) M.Location = New Point3d(0, 30, 0))
      Assert.Equal("5.5", Mt.Contents)
      Assert.True(Mt.HasFields)
      SumId = Mt.ObjectId
    End Using
    Dim AttId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Def As New BlockTableRecord With {.Name = "FLD"}
      Dim DefId As ObjectId = CType(Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForWrite), BlockTable).Add(Def) : Tr.AddNewlyCreatedDBObject(Def, True)
      Dim Br As New BlockReference(New Point3d(0, 40, 0), DefId)
      CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(Br) : Tr.AddNewlyCreatedDBObject(Br, True)
      Dim Ar As New AttributeReference With {.Tag = "VAL", .TextString = "%<\AcObjProp Object(%<\_ObjId " & SupGenObjectId.AsString(Dwg.TextId) & ">%).TextString>%"}
      AttId = Br.AttributeCollection.AppendAttribute(Ar) : Tr.AddNewlyCreatedDBObject(Ar, True)
      Tr.Commit()
    End Using
    SetText(Dwg, Dwg.TextId, "4")
    Dim Out As String = Drawing.Feed("", AddressOf FldCmdUtils.UpdateAll)
    Assert.Contains("DS> Updated (1) Objects.", Out)
    Assert.Equal({"7.5", "4"}, {Dwg.TextOf(SumId), Dwg.TextOf(AttId)})
  End Sub

  ''' <summary>AnnFldFnd: the objects a field reads are shown round the picked annotation; one without fields says so.</summary>
  <Fact>
  Public Sub FindLinkShowsLinkedObjects()
    Dim Dwg As New AnnDrawing
    Dim Id As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Mt As New MText With {.Location = New Point3d(0, 30, 0), .TextHeight = 1}
      Id = Ms.AppendEntity(Mt)
      Tr.AddNewlyCreatedDBObject(Mt, True)
      Mt.SetField(New Field("%<\AcObjProp Object(%<\_ObjId " & SupGenObjectId.AsString(Dwg.TextId) & ">%).TextString>%"))
      Tr.Commit()
    End Using
    Assert.Equal("ABC", Dwg.TextOf(Id))
    Assert.Contains("DS> Displaying (1) Field Linked Objects.", Drawing.Feed(Id.Handle.ToString & vbLf, AddressOf FldCmdUtils.FindLink))
    Assert.Contains("DS> Selected Object Has No Fields !!!", Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf, AddressOf FldCmdUtils.FindLink))
  End Sub

  ''' <summary>AnnFldMtx: each cell in the window gets a multiline text over it, linked by a field to the cell's text in the table's block.</summary>
  <Fact>
  Public Sub TableMtextLinksCells()
    Dim Dwg As New AnnDrawing
    Dim TblId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Tbl As New Table With {.Position = New Point3d(0, 50, 0)}
      Tbl.SetSize(2, 2) : Tbl.SetColumnWidth(5) : Tbl.SetRowHeight(2)
      TblId = Ms.AppendEntity(Tbl)
      Tr.AddNewlyCreatedDBObject(Tbl, True)
      Tbl.Cells(0, 0).TextString = "A1" : Tbl.Cells(0, 1).TextString = "B1" : Tbl.Cells(1, 0).TextString = "A2" : Tbl.Cells(1, 1).TextString = "B2"
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(TblId.Handle.ToString & vbLf & "1,49" & vbLf & "9,47" & vbLf, AddressOf FldCmdUtils.TableMtext)
    Assert.Contains("DS> (4) Linked Fields, (0) Simple Mtext Created", Out)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Mts As List(Of MText) = Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of MText).Where(Function(M) M.Location.Y > 40).ToList
      Assert.Equal(4, Mts.Count)
      Assert.True(Mts.All(Function(M) M.HasFields))
      Assert.Equal(New Point3d(5, 48, 0), Mts(3).Location)
      Assert.Equal("A1", Mts(0).Contents)
    End Using
  End Sub

  ''' <summary>AnnBakMsk: the picked multiline text gets a mask of the colour and size set; the dimension's text a colour fill.</summary>
  <Fact>
  Public Sub BackMaskMasksTexts()
    Dim Dwg As New AnnDrawing
    Dim DimId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Dm As New AlignedDimension(New Point3d(0, -5, 0), New Point3d(10, -5, 0), New Point3d(5, -7, 0), "", ObjectId.Null)
      DimId = Ms.AppendEntity(Dm)
      Tr.AddNewlyCreatedDBObject(Dm, True)
      Tr.Commit()
    End Using
    Using Frm As New AnnBackMask
      Frm.Show()
      Click(Frm, "ObjSel", Dwg.MtextId.Handle.ToString & " " & DimId.Handle.ToString & vbLf)
      CType(Ctl(Frm, "BakMsk"), System.Windows.Forms.CheckBox).Checked = True
      CType(Ctl(Frm, "UseBak"), System.Windows.Forms.CheckBox).Checked = False
      Ctl(Frm, "OfsFac").Text = "1.25"
      Ctl(Frm, "BakCol").Text = "3"
      Click(Frm, "Accept")
    End Using
    Dim Mt As MText = Dwg.Open(Of MText)(Dwg.MtextId)
    Assert.True(Mt.BackgroundFill)
    Assert.Equal(1.25, Mt.BackgroundScaleFactor)
    Assert.Equal(3S, Mt.BackgroundFillColor.ColorIndex)
    Dim Dm2 As Dimension = Dwg.Open(Of Dimension)(DimId)
    Assert.Equal(2, Dm2.Dimtfill)
    Assert.Equal(3S, Dm2.Dimtfillclr.ColorIndex)
  End Sub

  ''' <summary>AnnFldAdd: each picked object gets a label at its middle whose field shows the template's property of that object in its format (places, factor, prefix and suffix); a blank template says so.</summary>
  <Fact>
  Public Sub LabelObjLabelsObjects()
    Dim Dwg As New AnnDrawing
    Using Frm As New FldLabelObj
      Frm.Show()
      Click(Frm, "ObjSel", Dwg.CircleId.Handle.ToString & vbLf)
      Ctl(Frm, "TplTxt").Text = ""
      Assert.Equal("Template Text is Blank !", Drawing.MessageOf(Sub() CType(Ctl(Frm, "Accept"), System.Windows.Forms.Button).PerformClick()))
      Ctl(Frm, "TplTxt").Text = "%<\AcObjProp Object(%<\_ObjId OBJECTID>%).Radius \f ""%lu2%pr3%ps[R=, m]%ct8[0.5]"">%"
      Click(Frm, "Accept")
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Mt As MText = Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of MText).Single(Function(M) M.Contents.StartsWith("R="))
      Assert.Equal("R=1.000 m", Mt.Contents)
      Assert.Equal(New Point3d(10, 10, 0), Mt.Location)
    End Using
    ' A region of two squares apart (10 x 10, then 5 x 5): its area is both squares'.
    Dim Sqr = Function(X As Double, S As Double) As Region
                Dim Pl As New Polyline
                For Each P As Point2d In {New Point2d(X, 0), New Point2d(X + S, 0), New Point2d(X + S, S), New Point2d(X, S)}
                  Pl.AddVertexAt(Pl.NumberOfVertices, P, 0, 0, 0)
                Next
                Pl.Closed = True
                Return Region.CreateFromCurves(New DBObjectCollection From {Pl})(0)
              End Function
    Dim Reg As Region = Sqr(30, 10)
    Reg.BooleanOperation(BooleanOperationType.BoolUnite, Sqr(50, 5))
    Dim RegId As ObjectId = Drawing.Add(Dwg, Reg)
    Using Frm As New FldLabelObj
      Frm.Show()
      Click(Frm, "ObjSel", RegId.Handle.ToString & vbLf)
      Ctl(Frm, "TplTxt").Text = "A=%<\AcObjProp Object(%<\_ObjId OBJECTID>%).Area>%"
      Click(Frm, "Accept")
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Assert.Equal("A=125", Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of MText).Single(Function(M) M.Contents.StartsWith("A=")).Contents)
    End Using
    ' The field code: Architectural units; a factor of 1000 or more, or a plain negative one, as a plain number; no switch for a text property.
    Using Frm As New FldLabelObj
      Frm.Show()
      Dim Fac As Reflection.MethodInfo = GetType(FldLabelObj).GetMethod("CnvFac_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
      Ctl(Frm, "FldPrp").Text = "Radius" : Ctl(Frm, "FldFmt").Text = "Architectural"
      Assert.Contains("%lu4", Ctl(Frm, "ExpTxt").Text)
      Ctl(Frm, "CnvFac").Text = "1000*2" : Fac.Invoke(Frm, {Nothing, EventArgs.Empty})
      Assert.Contains("%ct8[2000.0000000000000000]", Ctl(Frm, "ExpTxt").Text)
      Ctl(Frm, "CnvFac").Text = "-2" : Fac.Invoke(Frm, {Nothing, EventArgs.Empty})
      Assert.Contains("%ct8[-2]", Ctl(Frm, "ExpTxt").Text)
      Ctl(Frm, "FldPrp").Text = "Layer"
      Assert.DoesNotContain("\f", Ctl(Frm, "ExpTxt").Text)
      Ctl(Frm, "FldPrp").Text = "Area" : Ctl(Frm, "CnvFac").Text = "1"
    End Using
  End Sub

  ''' <summary>AnnFldCus: the picked text becomes a field of the drawing's custom property chosen, in the case chosen, with prefix and suffix.</summary>
  <Fact>
  Public Sub QuickCustomPlacesPropertyField()
    Dim Dwg As New AnnDrawing
    Dim Bld As New DatabaseSummaryInfoBuilder(Dwg.Doc.Database.SummaryInfo)
    Bld.CustomPropertyTable.Add("Client", "Acme works")
    Dwg.Doc.Database.SummaryInfo = Bld.ToDatabaseSummaryInfo
    Using Host As New System.Windows.Forms.Form, Pal As New FldQuickCustom
      Host.Controls.Add(Pal)
      Host.Show()
      Member(Pal, "GrdRef").PerformClick()
      Dim Grd As System.Windows.Forms.DataGridView = Member(Pal, "WrkGrd")
      Grd.CurrentCell = Grd.Rows(0).Cells(0)
      Member(Pal, "FldFmt").SelectedIndex = 1
      Ctl(Pal, "PreStr").Text = "For: "
      Ctl(Pal, "SufStr").Text = ""
      Drawing.Feed(Dwg.MtextId.Handle.ToString & vbLf, Sub() Member(Pal, "Accept").PerformClick())
    End Using
    Assert.Equal("For: ACME WORKS", Dwg.TextOf(Dwg.MtextId))
    Assert.True(Dwg.Open(Of MText)(Dwg.MtextId).HasFields)
  End Sub

  ''' <summary>AnnFldEdt: the picked annotation's field code is edited and set again, evaluated; a text without a field says so.</summary>
  <Fact>
  Public Sub FldEditorEditsFieldCode()
    Dim Dwg As New AnnDrawing
    Dim Code As String = "%<\AcObjProp Object(%<\_ObjId " & SupGenObjectId.AsString(Dwg.CircleId) & ">%).Radius>%"
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Mt As MText = Tr.GetObject(Dwg.MtextId, OpenMode.ForWrite)
      Dim Fd As New Field(Code)
      Mt.SetField(Fd)
      Tr.AddNewlyCreatedDBObject(Fd, True)
      Tr.Commit()
    End Using
    Using Frm As New FldEditor
      Frm.Show()
      Assert.Contains("DS> Selected Object Has No Fields !!!", Click(Frm, "ObjSel", Dwg.TextId.Handle.ToString & vbLf))
      Click(Frm, "ObjSel", Dwg.MtextId.Handle.ToString & vbLf)
      Assert.Equal(Code, Ctl(Frm, "FldTxt").Text)
      Assert.Equal("2", Ctl(Frm, "ValTxt").Text)
      Ctl(Frm, "FldTxt").Text = Code.Replace(".Radius", ".Diameter")
      Click(Frm, "Accept")
    End Using
    Assert.Equal("4", Dwg.TextOf(Dwg.MtextId))
  End Sub

  ''' <summary>AnnKeyNot: a keynote is placed as a multileader with the note's text between the two points; Block with no keynote block picked says so.</summary>
  <Fact>
  Public Sub KeyNotesPlacesLeaderNote()
    Dim Dwg As New AnnDrawing
    Using Host As New System.Windows.Forms.Form, Pal As New AnnKeyNotes
      Host.Controls.Add(Pal)
      Host.Show()
      Dim Prc As Object = Member(Pal, "CmdPrc")
      Member(Pal, "PlcTxt").Text = "KN-1 SEE DETAIL"
      Member(Pal, "CmdOpt").Text = "Block"
      Member(Pal, "BlkLst").Text = ""
      Assert.Equal("No Block Definition Selected", Drawing.MessageOf(Sub() Prc.PerformClick()))
      Member(Pal, "CmdOpt").Text = "LeaderText"
      Drawing.Feed("30,5" & vbLf & "35,8" & vbLf, Sub() Prc.PerformClick())
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Ml As MLeader = Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of MLeader).Single
      Assert.Equal("KN-1 SEE DETAIL", Ml.MText.Contents)
      Assert.Equal(New Point3d(30, 5, 0), Ml.GetFirstVertex(0))
      Assert.Equal(New Point3d(35, 8, 0), Ml.GetLastVertex(0))
    End Using
  End Sub
End Class
