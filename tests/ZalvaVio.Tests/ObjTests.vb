Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

Public Class ObjTests
  Private Shared Function LayerOf(Dwg As Drawing, Id As ObjectId) As String
    Return Dwg.Open(Of Entity)(Id).Layer
  End Function

  ''' <summary>ObjLayTyp: each object goes onto a layer named after its DXF class.</summary>
  <Fact>
  Public Sub LayerByTypeMovesEachObjectToItsClassLayer()
    Dim Dwg As New Drawing
    Drawing.Feed(Dwg.HandleList & vbLf, AddressOf ObjCmdUtils.LayerByType)
    Assert.Equal("LINE", LayerOf(Dwg, Dwg.LineId))
    Assert.Equal("CIRCLE", LayerOf(Dwg, Dwg.CircleId))
    Assert.Equal("TEXT", LayerOf(Dwg, Dwg.TextId))
  End Sub

  ''' <summary>ObjLayCol: objects go onto prefix + colour index layers and turn ByLayer; a bad prefix is refused.</summary>
  <Fact>
  Public Sub LayerByColorMakesPrefixedColourLayers()
    Dim Dwg As New Drawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.LineId, OpenMode.ForWrite), Entity).ColorIndex = 1
      CType(Tr.GetObject(Dwg.CircleId, OpenMode.ForWrite), Entity).ColorIndex = 32
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(Dwg.HandleList & vbLf & "A*" & vbLf, AddressOf ObjCmdUtils.LayerByColor)
    Assert.Contains("Invalid Character in Specified Prefix", Out)
    Assert.Equal("0", LayerOf(Dwg, Dwg.LineId))
    Drawing.Feed(Dwg.HandleList & vbLf & "P-" & vbLf, AddressOf ObjCmdUtils.LayerByColor)
    Assert.Equal("P-001", LayerOf(Dwg, Dwg.LineId))
    Assert.Equal("P-032", LayerOf(Dwg, Dwg.CircleId))
    Assert.Equal(256, Dwg.Open(Of Entity)(Dwg.LineId).ColorIndex)
  End Sub
End Class
