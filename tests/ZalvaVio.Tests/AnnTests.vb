Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>Annotation, field and multiline text jobs (issue 5), each run as AppCommands runs it, behind the licence gate.</summary>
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
  End Sub
End Class
