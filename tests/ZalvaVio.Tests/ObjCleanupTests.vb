Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

Public Class ObjCleanupTests

  Private Shared Function Erased(Dwg As Drawing, Id As ObjectId) As Boolean
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Return Tr.GetObject(Id, OpenMode.ForRead, True).IsErased
    End Using
  End Function

  ''' <summary>ObjDelDup: of two lines alike the later is erased; a drawing without repeats keeps all; a line alike but red is no repeat and stays.</summary>
  <Fact>
  Public Sub DeleteDupsErasesTheRepeat()
    Dim Dwg As New Drawing
    Assert.Contains("No Duplicate Objects Found", Drawing.Feed(Dwg.HandleList & vbLf, AddressOf ObjCmdUtils.DeleteDups))
    Dim CpyId As ObjectId = Drawing.Add(Dwg, New Line(New Point3d(0, 0, 0), New Point3d(10, 0, 5)))
    Assert.Contains("Total of (1) Duplicate Found", Drawing.Feed(Dwg.HandleList & " " & CpyId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.DeleteDups))
    Assert.True(Erased(Dwg, CpyId))
    Assert.False(Erased(Dwg, Dwg.LineId) OrElse Erased(Dwg, Dwg.CircleId) OrElse Erased(Dwg, Dwg.TextId))
    Dim RedId As ObjectId = Drawing.Add(Dwg, New Line(New Point3d(0, 0, 0), New Point3d(10, 0, 5)) With {.ColorIndex = 1})
    Assert.Contains("No Duplicate Objects Found", Drawing.Feed(Dwg.HandleList & " " & RedId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.DeleteDups))
    Assert.False(Erased(Dwg, RedId))
  End Sub

  ''' <summary>ObjDelNul: an empty text and a multiline text holding only \A1; go; the text "ABC" stays.</summary>
  <Fact>
  Public Sub DelNullTextErasesEmptyTexts()
    Dim Dwg As New Drawing
    Dim TxtId As ObjectId = Drawing.Add(Dwg, New DBText With {.Position = New Point3d(0, 5, 0), .Height = 1, .TextString = ""})
    Dim MtxId As ObjectId = Drawing.Add(Dwg, New MText With {.Location = New Point3d(0, 8, 0), .Contents = "\A1;"})
    Assert.Contains("Total of (2) Empty Text Objects Deleted", Drawing.Feed("", AddressOf ObjCmdUtils.DelNullText))
    Assert.True(Erased(Dwg, TxtId) AndAlso Erased(Dwg, MtxId))
    Assert.False(Erased(Dwg, Dwg.TextId))
  End Sub

  ''' <summary>ObjDelPrx: the proxy is erased and counted under its layout; the line and circle stay.</summary>
  <Fact>
  Public Sub DelProxiesErasesProxies()
    Dim Dwg As New Drawing
    Assert.Contains("No Proxy Objects found", Drawing.Feed("", AddressOf ObjCmdUtils.DelProxies))
    Dim PrxId As ObjectId = Drawing.Add(Dwg, New ProxyEntity)
    Assert.Contains("Model (1) Proxy Objects Erased.", Drawing.Feed("", AddressOf ObjCmdUtils.DelProxies))
    Assert.True(Erased(Dwg, PrxId))
    Assert.False(Erased(Dwg, Dwg.LineId) OrElse Erased(Dwg, Dwg.CircleId))
  End Sub

  ''' <summary>ObjDelZer: curves no longer than the fuzz go (the text is no curve); LUPREC is put back.</summary>
  <Fact>
  Public Sub DelZeroLenErasesShortCurves()
    Dim Dwg As New Drawing
    Dim DotId As ObjectId = Drawing.Add(Dwg, New Line(New Point3d(5, 5, 0), New Point3d(5, 5, 0)))
    Dim ShtId As ObjectId = Drawing.Add(Dwg, New Line(New Point3d(5, 5, 0), New Point3d(5.5, 5, 0)))
    Dim LupPrc As Object = Bricscad.ApplicationServices.Application.GetSystemVariable("LUPREC")
    Dim Sel As String = Dwg.HandleList & " " & DotId.Handle.ToString & " " & ShtId.Handle.ToString
    Assert.Contains("(2) Qualifying objects removed", Drawing.Feed(Sel & vbLf & "1" & vbLf, AddressOf ObjCmdUtils.DelZeroLen))
    Assert.True(Erased(Dwg, DotId) AndAlso Erased(Dwg, ShtId))
    Assert.False(Erased(Dwg, Dwg.LineId) OrElse Erased(Dwg, Dwg.CircleId) OrElse Erased(Dwg, Dwg.TextId))
    Assert.Equal(CInt(LupPrc), CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("LUPREC")))
  End Sub

  ''' <summary>ObjElvTxt: a text reading 12.5 is lifted to Z 12.5; the text "ABC" is not moved.</summary>
  <Fact>
  Public Sub ElevateAnnoLiftsNumericText()
    Dim Dwg As New Drawing
    Dim NumId As ObjectId = Drawing.Add(Dwg, New DBText With {.Position = New Point3d(0, 5, 0), .Height = 1, .TextString = "12.5"})
    Drawing.Feed(Dwg.HandleList & " " & NumId.Handle.ToString & vbLf, AddressOf ObjCmdUtils.ElevateAnno)
    Assert.Equal(12.5, Dwg.Open(Of DBText)(NumId).Position.Z, 6)
    Assert.Equal(0.0, Dwg.Open(Of DBText)(Dwg.TextId).Position.Z, 6)
  End Sub

  ''' <summary>
  ''' ObjExpLow: the export goes through the host's automation object (COM: ActiveDocument.Export to
  ''' WMF), which is not to be had here, so the job stops there and the drawing keeps its objects
  ''' (PICKSTYLE and FIELDDISPLAY, set to 0 for the export, are put back).
  ''' </summary>
  <Fact>
  Public Sub ExplodeLowStopsAtTheHostsExport()
    Dim Dwg As New Drawing
    Dim Ex As Exception = Nothing
    Drawing.Feed(Dwg.HandleList & vbLf, Sub() Ex = Record.Exception(AddressOf ObjCmdUtils.ExplodeLow))
    Assert.Equal(1, CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("PICKSTYLE")))
    Assert.Equal(1, CInt(Bricscad.ApplicationServices.Application.GetSystemVariable("FIELDDISPLAY")))
    Assert.IsType(Of MissingMemberException)(Ex)
    Assert.Contains("ActiveDocument", Ex.Message)
    Assert.False(Erased(Dwg, Dwg.LineId) OrElse Erased(Dwg, Dwg.CircleId) OrElse Erased(Dwg, Dwg.TextId))
  End Sub
End Class
