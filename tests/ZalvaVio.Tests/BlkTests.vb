Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>Block and attribute jobs (issue 6), each run as AppCommands runs it, behind the licence gate.</summary>
Public Class BlkTests
  ''' <summary>A dialog's control (or tool-strip button) by its name; the designer keeps most of them Friend.</summary>
  Private Shared Function Ctl(Of T)(Frm As Form, Name As String) As T
    Return CType(Frm.GetType.GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(Frm), T)
  End Function

  ''' <summary>The test drawing (a line, a circle and a text) with a block TAG (a circle, attributes KEY and DESC) inserted twice: A1 at (0,0), A2 at (20,0).</summary>
  Private Class BlkDrawing
    Inherits Drawing
    Public Ref1, Ref2 As ObjectId
    Public Sub New()
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Bt As BlockTable = Tr.GetObject(Doc.Database.BlockTableId, OpenMode.ForWrite)
        Dim Blk As New BlockTableRecord With {.Name = "TAG"}
        Bt.Add(Blk) : Tr.AddNewlyCreatedDBObject(Blk, True)
        Blk.AppendEntity(New Circle(Point3d.Origin, Vector3d.ZAxis, 1))
        Blk.AppendEntity(New AttributeDefinition(New Point3d(0, 2, 0), "K", "KEY", "Key", ObjectId.Null))
        Blk.AppendEntity(New AttributeDefinition(New Point3d(0, -2, 0), "D", "DESC", "Description", ObjectId.Null))
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
        Ref1 = SupExtBlockRec.AddInsert(Ms, Blk, New Point3d(0, 0, 0), 1, 0, New Dictionary(Of String, String) From {{"KEY", "A1"}, {"DESC", "d1"}}).ObjectId
        Ref2 = SupExtBlockRec.AddInsert(Ms, Blk, New Point3d(20, 0, 0), 1, 0, New Dictionary(Of String, String) From {{"KEY", "A2"}, {"DESC", "d2"}}).ObjectId
        Tr.Commit()
      End Using
    End Sub
    Public ReadOnly Property Refs As String
      Get
        Return Ref1.Handle.ToString & " " & Ref2.Handle.ToString
      End Get
    End Property
    Public Function Atts(Id As ObjectId) As Dictionary(Of String, String)
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Return SupExtBlockRef.GetAttributes(Tr.GetObject(Id, OpenMode.ForRead))
      End Using
    End Function
    ''' <summary>The entities of model space of the type.</summary>
    Public Function All(Of T As Entity)() As List(Of T)
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForRead)
        Return Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of T).ToList
      End Using
    End Function
  End Class

  ''' <summary>BlkCntIns: the references of the picked insert's block are counted; a picked line is refused.</summary>
  <Fact>
  Public Sub CountInsertsCountsTheBlocksReferences()
    Dim Dwg As New BlkDrawing
    Dim Out As String = Drawing.Feed(Dwg.Ref1.Handle.ToString & vbLf, AddressOf BlkCmdUtils.CountInserts)
    Assert.Contains("DS> [2] Occurences of block [TAG] found", Out)
    Out = Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & vbLf, AddressOf BlkCmdUtils.CountInserts)
    Assert.Contains("Select only INSERT objects !!!", Out)
    Assert.DoesNotContain("Occurences", Out)
  End Sub

  ''' <summary>BlkSclIns: the inserts are scaled about their points; factor 1 changes nothing.</summary>
  <Fact>
  Public Sub ScaleScalesInsertsAboutTheirPoints()
    Dim Dwg As New BlkDrawing
    Drawing.Feed(Dwg.Refs & vbLf & "2.5" & vbLf, AddressOf BlkCmdUtils.Scale)
    Assert.Equal(2.5, Dwg.Open(Of BlockReference)(Dwg.Ref2).ScaleFactors.X, 6)
    Assert.Equal(New Point3d(20, 0, 0), Dwg.Open(Of BlockReference)(Dwg.Ref2).Position)
    Drawing.Feed(Dwg.Ref1.Handle.ToString & vbLf & "1" & vbLf, AddressOf BlkCmdUtils.Scale)
    Assert.Equal(2.5, Dwg.Open(Of BlockReference)(Dwg.Ref1).ScaleFactors.X, 6)
  End Sub

  ''' <summary>BlkSclCpy: the source insert's scale goes to the others, which keep their place.</summary>
  <Fact>
  Public Sub ScaleCopyTakesTheSourcesScale()
    Dim Dwg As New BlkDrawing
    Drawing.Feed(Dwg.Ref1.Handle.ToString & vbLf & "3" & vbLf, AddressOf BlkCmdUtils.Scale)
    Drawing.Feed(Dwg.Ref1.Handle.ToString & vbLf & Dwg.Ref2.Handle.ToString & vbLf, AddressOf BlkCmdUtils.ScaleCopy)
    Dim Br As BlockReference = Dwg.Open(Of BlockReference)(Dwg.Ref2)
    Assert.Equal(3.0, Br.ScaleFactors.X, 6)
    Assert.Equal(New Point3d(20, 0, 0), Br.Position)
  End Sub

  ''' <summary>BlkBrkIns: the line under each insert's point is broken there.</summary>
  <Fact>
  Public Sub BreakAtPointBreaksTheLineUnderEachInsert()
    Dim Dwg As New BlkDrawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ln As Line = Tr.GetObject(Dwg.LineId, OpenMode.ForWrite)
      Ln.StartPoint = New Point3d(-5, 0, 0) : Ln.EndPoint = New Point3d(30, 0, 0)
      Tr.Commit()
    End Using
    Drawing.Feed(Dwg.Refs & vbLf, AddressOf BlkCmdUtils.BreatAtPoint)
    Dim Lns = Dwg.All(Of Line)().OrderBy(Function(l) Math.Min(l.StartPoint.X, l.EndPoint.X)).ToList
    Assert.Equal(3, Lns.Count)
    Assert.Equal(0.0, Math.Max(Lns(0).StartPoint.X, Lns(0).EndPoint.X), 6)
    Assert.Equal(20.0, Math.Max(Lns(1).StartPoint.X, Lns(1).EndPoint.X), 6)
  End Sub

  ''' <summary>BlkUpdIns: each insert is made anew, with its block, place and attribute texts.</summary>
  <Fact>
  Public Sub ReInsertRemakesTheInserts()
    Dim Dwg As New BlkDrawing
    Drawing.Feed(Dwg.Ref2.Handle.ToString & vbLf, AddressOf BlkCmdUtils.ReInsert)
    Assert.True(Dwg.Ref2.IsErased)
    Dim Brs = Dwg.All(Of BlockReference)()
    Assert.Equal(2, Brs.Count)
    Dim NewRef As BlockReference = Brs.Single(Function(b) b.ObjectId <> Dwg.Ref1)
    Assert.Equal(New Point3d(20, 0, 0), NewRef.Position)
    Assert.Equal("A2", Dwg.Atts(NewRef.ObjectId)("KEY"))
  End Sub

  ''' <summary>BlkMakAno: the picked objects go into an anonymous block inserted once in their place.</summary>
  <Fact>
  Public Sub MakeAnonymousMovesObjectsIntoOneInsert()
    Dim Dwg As New BlkDrawing
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.CircleId.Handle.ToString & vbLf & vbLf, AddressOf BlkCmdUtils.MakeAnonymous)
    Assert.Contains("DS> Inserting One Instance", Out)
    Assert.True(Dwg.LineId.IsErased And Dwg.CircleId.IsErased)
    Dim Anon As BlockReference = Dwg.All(Of BlockReference)().Single(Function(b) b.Name.StartsWith("*U"))
    Assert.Equal(Dwg.Open(Of BlockReference)(Anon.ObjectId).GeometricExtents.MaxPoint.X, 12.0, 6)
  End Sub

  ''' <summary>BlkExpMin: a 2 by 3 array insert becomes six inserts.</summary>
  <Fact>
  Public Sub MinsertExplodesIntoSingleInserts()
    Dim Dwg As New BlkDrawing
    Dim MiId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForRead)
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      MiId = Ms.AppendEntity(New MInsertBlock(New Point3d(0, 50, 0), Bt("TAG"), 3, 2, 10, 5))
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed(MiId.Handle.ToString & vbLf, AddressOf BlkCmdUtils.Minsert)
    Assert.Contains("DS> Total of (6) Inserts Created", Out)
    Assert.True(MiId.IsErased)
    Dim Pts = Dwg.All(Of BlockReference)().Select(Function(b) b.Position).ToList
    ' Columns run along the array's rotation (+X), rows at right angles to them (+Y).
    Assert.Contains(New Point3d(20, 55, 0), Pts)
  End Sub

  ''' <summary>BlkNesLst: the object picked inside a block is listed.</summary>
  <Fact>
  Public Sub NestedListListsThePickedObject()
    Dim Dwg As New BlkDrawing
    Dim CirId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForRead)
      CirId = CType(Tr.GetObject(Bt("TAG"), OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId).First
    End Using
    Dim Out As String = Drawing.Feed(CirId.Handle.ToString & vbLf, AddressOf BlkCmdUtils.NestedList)
    Assert.Contains("CIRCLE", Out)
    Assert.Contains("Handle = " & CirId.Handle.ToString, Out)
  End Sub

  ''' <summary>
  ''' BlkDatUbl, BlkDatUda: without links they say so; a link whose key tag no reference carries
  ''' opens no data source and changes nothing. (Opening an OLE DB source is not to be had under
  ''' Mono: its OleDbConnection throws NotImplementedException, again in its finalizer.)
  ''' </summary>
  <Fact>
  Public Sub DataLinksNeedLinksAndLinkedInserts()
    Dim Dwg As New BlkDrawing
    Assert.Contains("DS> No Block Data Links in this Drawing !!!", Drawing.Feed("", AddressOf BlkDataLinkSup.UpdateAllBlocks))
    XRecordSetX("DSTP_DATABLOCK", "Parts", {1001, 1001, 1001, 1001, 1001}, {"1.0", "TAG", "PARTNO", "Parts", "Provider=Microsoft.Jet.OLEDB.4.0; Data Source='parts.mdb';"})
    Assert.Contains("DS> [0] Block(s) Updated from Data Source", Drawing.Feed("", AddressOf BlkDataLinkSup.UpdateAllBlocks))
    Assert.Contains("DS> [0] Record(s) Written to Data Source", Drawing.Feed("", AddressOf BlkDataLinkSup.UpdateDataSource))
    Assert.Equal("d1", Dwg.Atts(Dwg.Ref1)("DESC"))
  End Sub

  ''' <summary>BlkDatMgr: OK writes the grid's links into the drawing, and the dialog shows them when opened again; New then Cancel keeps them.</summary>
  <Fact>
  Public Sub DataLinkManagerKeepsTheLinks()
    Dim Dwg As New BlkDrawing
    DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "DatWrn", True)
    Using Frm As New BlkDataLinkMgr
      Frm.Show()
      Ctl(Of DataGridView)(Frm, "PrcGrd").Rows.Add(New Object() {"Parts", "TAG", "KEY", "Parts", "Provider=x"})
      Frm.Accept.PerformClick()
    End Using
    Dim Typ() As Short = Nothing, Val() As Object = Nothing
    Assert.True(XRecordGetX("DSTP_DATABLOCK", "Parts", Typ, Val))
    Assert.Equal({"1.0", "TAG", "KEY", "Parts", "Provider=x"}, Val.Cast(Of String).ToArray)
    Using Frm As New BlkDataLinkMgr
      Frm.Show()
      Assert.Equal("TAG", Ctl(Of DataGridView)(Frm, "PrcGrd").Item(1, 0).Value)
      Ctl(Of ToolStripButton)(Frm, "TblNew").PerformClick()
      Frm.Cancel.PerformClick()
    End Using
    Assert.Equal({"Parts"}, XRecordKeysX("DSTP_DATABLOCK").ToArray)
  End Sub
End Class
