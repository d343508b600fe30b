Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>Block and attribute jobs, each run as AppCommands runs it, behind the licence gate.</summary>
Public Class BlkTests
  Implements IDisposable

  ''' <summary>The scratch folders of the test, removed when it ends (a file dialog lists the folder it last showed).</summary>
  Private ReadOnly Scratches As New List(Of String)
  Private Function Scratch() As String
    Dim Dir As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-blocks-" & Guid.NewGuid.ToString("N").Substring(0, 8))
    IO.Directory.CreateDirectory(Dir)
    Scratches.Add(Dir)
    Return Dir
  End Function
  Public Sub Dispose() Implements IDisposable.Dispose
    For Each ScrDir As String In Scratches
      IO.Directory.Delete(ScrDir, True)
    Next
  End Sub
  ''' <summary>A dialog's control (or tool-strip button) by its name; the designer keeps most of them Friend.</summary>
  Private Shared Function Ctl(Of T)(Frm As Control, Name As String) As T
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
    ''' <summary>Gives the insert the scale factors.</summary>
    Public Sub Rescale(Id As ObjectId, Scl As Scale3d)
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        CType(Tr.GetObject(Id, OpenMode.ForWrite), BlockReference).ScaleFactors = Scl
        Tr.Commit()
      End Using
    End Sub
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

  ''' <summary>BlkSclCpy: the source insert's scale (X, Y and Z, mirrored) goes to the others, which keep their place.</summary>
  <Fact>
  Public Sub ScaleCopyTakesTheSourcesScale()
    Dim Dwg As New BlkDrawing
    Dwg.Rescale(Dwg.Ref1, New Scale3d(-2, 3, 1))
    Dwg.Rescale(Dwg.Ref2, New Scale3d(1, 4, 1))
    Drawing.Feed(Dwg.Ref1.Handle.ToString & vbLf & Dwg.Ref2.Handle.ToString & vbLf, AddressOf BlkCmdUtils.ScaleCopy)
    Dim Br As BlockReference = Dwg.Open(Of BlockReference)(Dwg.Ref2)
    Assert.Equal(New Scale3d(-2, 3, 1), Br.ScaleFactors)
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

  ''' <summary>BlkUpdIns: each insert is made anew, with its block, place, scale (X, Y and Z, mirrored) and attribute texts.</summary>
  <Fact>
  Public Sub ReInsertRemakesTheInserts()
    Dim Dwg As New BlkDrawing
    Dwg.Rescale(Dwg.Ref2, New Scale3d(-2, 3, 1))
    Drawing.Feed(Dwg.Ref2.Handle.ToString & vbLf, AddressOf BlkCmdUtils.ReInsert)
    Assert.True(Dwg.Ref2.IsErased)
    Dim Brs = Dwg.All(Of BlockReference)()
    Assert.Equal(2, Brs.Count)
    Dim NewRef As BlockReference = Brs.Single(Function(b) b.ObjectId <> Dwg.Ref1)
    Assert.Equal(New Point3d(20, 0, 0), NewRef.Position)
    Assert.Equal(New Scale3d(-2, 3, 1), NewRef.ScaleFactors)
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

  ''' <summary>BlkDatMgr: the bar's Help opens the dialog's help page.</summary>
  <Fact>
  Public Sub DataLinkManagerBarHelpOpensItsPage()
    Dim Dwg As New BlkDrawing
    DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "DatWrn", True)
    Dim Out As String = Drawing.Feed("", Sub() Drawing.WithDialog(Sub() Bricscad.ApplicationServices.Application.ShowModalDialog(New BlkDataLinkMgr),
                                                                  Sub(Dlg)
                                                                    Ctl(Of ToolStripButton)(Dlg, "ToolStripButton1").PerformClick()
                                                                    Dlg.Close()
                                                                  End Sub))
    Assert.Contains(Path.Combine("Help", "BlkDatLnk.htm"), Out)
  End Sub

  ''' <summary>The handle of the reference's attribute of the tag.</summary>
  Private Shared Function AttHandle(Dwg As BlkDrawing, RefId As ObjectId, Tag As String) As String
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      For Each Id As ObjectId In CType(Tr.GetObject(RefId, OpenMode.ForRead), BlockReference).AttributeCollection
        If CType(Tr.GetObject(Id, OpenMode.ForRead), AttributeReference).Tag = Tag Then Return Id.Handle.ToString
      Next
    End Using
    Return ""
  End Function

  ''' <summary>BlkAttSet: the tag's attribute of each picked insert (the line is filtered out) gets the value, the tag matched in any case.</summary>
  <Fact>
  Public Sub AttrSetSetsTheTagInEachInsert()
    Dim Dwg As New BlkDrawing
    Drawing.Feed(Dwg.Refs & " " & Dwg.LineId.Handle.ToString & vbLf & "desc" & vbLf & "new value" & vbLf, AddressOf AttCmdUtils.AttrSetCmd)
    Assert.Equal("new value", Dwg.Atts(Dwg.Ref1)("DESC"))
    Assert.Equal("new value", Dwg.Atts(Dwg.Ref2)("DESC"))
    Assert.Equal("A2", Dwg.Atts(Dwg.Ref2)("KEY"))
  End Sub

  ''' <summary>BlkAttElv: a number puts the attributes at that elevation; Block puts them at the insert's.</summary>
  <Fact>
  Public Sub AttrElevateSetsTheAttributesElevation()
    Dim Dwg As New BlkDrawing
    Drawing.Feed(Dwg.Refs & vbLf & "7.5" & vbLf, AddressOf AttCmdUtils.AttrElevate)
    Assert.Equal(7.5, Dwg.Open(Of AttributeReference)(Dwg.Doc.Database.GetObjectId(False, New Handle(System.Convert.ToInt64(AttHandle(Dwg, Dwg.Ref2, "DESC"), 16)), 0)).Position.Z)
    Drawing.Feed(Dwg.Ref2.Handle.ToString & vbLf & "Block" & vbLf, AddressOf AttCmdUtils.AttrElevate)
    Assert.Equal(0.0, Dwg.Open(Of AttributeReference)(Dwg.Doc.Database.GetObjectId(False, New Handle(System.Convert.ToInt64(AttHandle(Dwg, Dwg.Ref2, "DESC"), 16)), 0)).Position.Z)
  End Sub

  ''' <summary>BlkAttQui: each picked attribute takes the value typed; a picked line gets the message; Enter ends.</summary>
  <Fact>
  Public Sub AttrQuickEditsPickedAttributes()
    Dim Dwg As New BlkDrawing
    Dim Out As String = Drawing.Feed(AttHandle(Dwg, Dwg.Ref1, "KEY") & vbLf & "B 1" & vbLf & Dwg.LineId.Handle.ToString & vbLf & vbLf, AddressOf AttCmdUtils.AttrQuick)
    Assert.Equal("B 1", Dwg.Atts(Dwg.Ref1)("KEY"))
    Assert.Contains("DS> Selected Object Not AttributeReference", Out)
    ' Esc ends it too.
    Drawing.Feed("*cancel*" & vbLf & AttHandle(Dwg, Dwg.Ref2, "KEY") & vbLf & "C 2" & vbLf & vbLf, AddressOf AttCmdUtils.AttrQuick)
    Assert.Equal("A2", Dwg.Atts(Dwg.Ref2)("KEY"))
  End Sub

  ''' <summary>BlkAttMov: in single mode the picked attribute moves alone by the drag; the keyword switches the mode.</summary>
  <Fact>
  Public Sub AttrMoveMovesOneAttribute()
    Dim Dwg As New BlkDrawing
    DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "BlkAttMov", "MovMod", "Single")
    Drawing.Feed(AttHandle(Dwg, Dwg.Ref2, "KEY") & " 20,2" & vbLf & "25,7" & vbLf, AddressOf AttCmdUtils.AttrMove)
    Dim KeyId As ObjectId = Dwg.Doc.Database.GetObjectId(False, New Handle(System.Convert.ToInt64(AttHandle(Dwg, Dwg.Ref2, "KEY"), 16)), 0)
    Assert.Equal(New Point3d(25, 7, 0), Dwg.Open(Of AttributeReference)(KeyId).Position)
    Assert.Equal(New Point3d(20, 0, 0), Dwg.Open(Of BlockReference)(Dwg.Ref2).Position)
    Assert.Equal(3, Dwg.All(Of Entity)().Where(Function(e) Not TypeOf e Is BlockReference).Count)
    ' A picked line is no attribute; nothing moves.
    Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf, AddressOf AttCmdUtils.AttrMove)
    Assert.Contains("DS> Move Mode Set to Multiple, Restart Command", Drawing.Feed("Multiple" & vbLf, AddressOf AttCmdUtils.AttrMove))
    ' In multiple mode an attribute picked twice moves once.
    Drawing.Feed(AttHandle(Dwg, Dwg.Ref2, "KEY") & vbLf & AttHandle(Dwg, Dwg.Ref2, "KEY") & vbLf & vbLf & "30,7" & vbLf, AddressOf AttCmdUtils.AttrMove)
    Assert.Equal(New Point3d(30, 7, 0), Dwg.Open(Of AttributeReference)(KeyId).Position)
    ' The Single keyword after a pick only switches the mode; the attribute picked stays put.
    Drawing.Feed(AttHandle(Dwg, Dwg.Ref2, "KEY") & vbLf & "Single" & vbLf & "40,7" & vbLf, AddressOf AttCmdUtils.AttrMove)
    Assert.Equal(New Point3d(30, 7, 0), Dwg.Open(Of AttributeReference)(KeyId).Position)
    DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "BlkAttMov", "MovMod", "Single")
  End Sub

  ''' <summary>BlkAttAcq: each insert of a one-tag block takes the nearest text within the radius; an insert with none keeps its value.</summary>
  <Fact>
  Public Sub AttrAcquireTakesTheNearestText()
    Dim Dwg As New Drawing
    Dim R1, R2 As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForWrite)
      Dim Blk As New BlockTableRecord With {.Name = "ONE"}
      Bt.Add(Blk) : Tr.AddNewlyCreatedDBObject(Blk, True)
      Blk.AppendEntity(New AttributeDefinition(Point3d.Origin, "?", "NO", "No", ObjectId.Null))
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      ' A text on a locked layer, out of reach, is only read.
      CType(Tr.GetObject(Dwg.Doc.Database.LayerTableId, OpenMode.ForWrite), LayerTable).Add(New LayerTableRecord With {.Name = "LCK", .IsLocked = True})
      CType(Tr.GetObject(Ms.AppendEntity(New DBText With {.Position = New Point3d(90, 0, 0), .Height = 1, .TextString = "LOCKED"}), OpenMode.ForWrite), Entity).Layer = "LCK"
      R1 = SupExtBlockRec.AddInsert(Ms, Blk, New Point3d(20.5, 0, 0), 1, 0, Nothing).ObjectId
      R2 = SupExtBlockRec.AddInsert(Ms, Blk, New Point3d(50, 0, 0), 1, 0, Nothing).ObjectId
      Tr.Commit()
    End Using
    Dim Out As String = Drawing.Feed("1" & vbLf & R1.Handle.ToString & " " & R2.Handle.ToString & vbLf, AddressOf AttCmdUtils.AttrAcquire)
    ' DELOBJ 1: the text taken is deleted.
    Assert.Contains("DS> NOTICE: Acquired Annotation Will Be Deleted !!!", Out)
    Assert.True(Dwg.TextId.IsErased)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Assert.Equal("ABC", SupExtBlockRef.GetAttributes(Tr.GetObject(R1, OpenMode.ForRead))("NO"))
      Assert.Equal("?", SupExtBlockRef.GetAttributes(Tr.GetObject(R2, OpenMode.ForRead))("NO"))
    End Using
  End Sub

  ''' <summary>BlkMulDet: the named block's inserts and definition leave each listed drawing, which is kept as .bak first; a drawing that can't be read is named.</summary>
  <Fact>
  Public Sub DetachRemovesTheBlockFromTheDrawings()
    Dim Dwg As New BlkDrawing
    Dim Dir As String = Scratch()
    Dim DwgFil As String = Path.Combine(Dir, "one.dwg")
    Dwg.Doc.Database.SaveAs(DwgFil, DwgVersion.Current)
    Dim Out As String = Drawing.Feed("", Sub()
                                           Using Frm As New BlkDetach
                                             Frm.Show()
                                             Ctl(Of DataGridView)(Frm, "PrcGrd").Rows.Add("one.dwg", Dir)
                                             Ctl(Of DataGridView)(Frm, "PrcGrd").Rows.Add("none.dwg", Dir)
                                             Ctl(Of TextBox)(Frm, "BlkNam").Text = "tag"
                                             Frm.Accept.PerformClick()
                                           End Using
                                         End Sub)
    Assert.Contains("DS> [3] Blocks/Inserts Removed: [" & DwgFil & "]", Out)
    Assert.Contains("DS> Error Processing: [" & Path.Combine(Dir, "none.dwg") & "]", Out)
    Assert.True(File.Exists(Path.Combine(Dir, "one.bak")))
    Using Db As New Database(False, True)
      Db.ReadDwgFile(DwgFil, FileShare.Read, False, Nothing)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Assert.False(CType(Tr.GetObject(Db.BlockTableId, OpenMode.ForRead), BlockTable).Has("TAG"))
        Dim Ms As BlockTableRecord = Tr.GetObject(CType(Tr.GetObject(Db.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace), OpenMode.ForRead)
        Assert.Equal(3, Ms.Cast(Of ObjectId).Count)
      End Using
    End Using
  End Sub

  ''' <summary>BlkInsPts: the dialog lists the drawings shipped in the Data folder beside the plug-in (the point block PntCross among them); OK sets DiaRes to the one chosen.</summary>
  <Fact>
  Public Sub PointsDialogChoosesADataDrawing()
    Dim Dwg As New Drawing
    Dim PntFil As String = Path.Combine(Path.GetDirectoryName(GetType(BlkPoints).Assembly.Location), "Data", "PntCross.dwg"), Had As Boolean = File.Exists(PntFil)
    IO.Directory.CreateDirectory(Path.GetDirectoryName(PntFil))
    File.WriteAllBytes(PntFil, File.ReadAllBytes(Path.Combine(Drawing.PlgDir, "Data", "PntCross.dwg"))) 'the shipped block, beside the plug-in as loaded (xunit's shadow copy)
    Using Frm As New BlkPoints
      Frm.Show()
      Dim Lst As ListBox = Ctl(Of ListBox)(Frm, "BlkLst")
      Lst.SelectedIndex = Lst.Items.IndexOf("PntCross")
      Frm.Accept.PerformClick()
      Assert.Equal(DialogResult.OK, Frm.DialogResult)
    End Using
    Assert.Equal("PntCross", AppSupport.DiaRes)
    If Not Had Then File.Delete(PntFil)
  End Sub

  ''' <summary>BlkStpIns: what it queues, "_-Insert" with the shipped Data\InfoBlok.dwg and "_S 1.0", run by the host after it, the
  ''' user giving the insertion point and rotation: the block InfoBlok (a frame and its text) is inserted there.</summary>
  <Fact>
  Public Sub StampInsertsTheInfoBlock()
    Dim Dwg As New Drawing
    Dim BlkPth As String = Drawing.PlgDir + "\Data\InfoBlok.dwg"
    Drawing.Queued(Sub() Dwg.Doc.SendStringToExecute("_-Insert" + vbCr + """" + BlkPth + """" + vbCr + "_S 1.0" + vbCr, False, True, True), "5,5" & vbLf & "90" & vbLf)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Ref As BlockReference = Ms.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead)).OfType(Of BlockReference).Single
      Assert.Equal("InfoBlok", Ref.Name)
      Assert.Equal(New Point3d(5, 5, 0), Ref.Position)
      Assert.Equal(Math.PI / 2, Ref.Rotation, 9)
      Assert.Equal(1.0, Ref.ScaleFactors.X)
      Dim Blk As BlockTableRecord = Tr.GetObject(Ref.BlockTableRecord, OpenMode.ForRead)
      Assert.Equal({"Polyline", "DBText"}, Blk.Cast(Of ObjectId).Select(Function(I) Tr.GetObject(I, OpenMode.ForRead).GetType.Name))
    End Using
  End Sub

  ''' <summary>BlkRedPro: each row's drawing becomes its block's definition; with Sync the inserts get its attributes, keeping the texts of tags they had; a missing drawing is named.</summary>
  <Fact>
  Public Sub RedefineTakesTheDrawingAsTheBlock()
    Dim Dwg As New BlkDrawing
    Dim Src As New Drawing
    Using Tr As Transaction = Src.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Src.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Ms.AppendEntity(New AttributeDefinition(New Point3d(0, 3, 0), "K", "KEY", "Key", ObjectId.Null))
      Tr.Commit()
    End Using
    Dim SrcFil As String = Path.Combine(Scratch(), "red.dwg")
    Src.Doc.Database.SaveAs(SrcFil, DwgVersion.Current)
    ' A tag that repeats within one insert.
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Dup As New AttributeReference With {.Tag = "KEY", .TextString = "A1"}
      CType(Tr.GetObject(Dwg.Ref1, OpenMode.ForWrite), BlockReference).AttributeCollection.AppendAttribute(Dup)
      Tr.AddNewlyCreatedDBObject(Dup, True) : Tr.Commit()
    End Using
    Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument = Dwg.Doc
    Dim Out As String = Drawing.Feed("", Sub()
                                           Using Frm As New BlkRedefine
                                             Frm.Show()
                                             Ctl(Of ToolStripButton)(Frm, "RedAtt").Checked = True
                                             Ctl(Of DataGridView)(Frm, "PrcGrd").Rows.Add("TAG", SrcFil)
                                             Ctl(Of DataGridView)(Frm, "PrcGrd").Rows.Add("TAG", SrcFil & ".none")
                                             Ctl(Of DataGridView)(Frm, "PrcGrd").Rows.Add("TAG")
                                             Ctl(Of Button)(Frm, "Accept").PerformClick()
                                           End Using
                                         End Sub)
    Assert.Contains("DS> File [" & SrcFil & ".none] Doesn't Exist !!!", Out)
    Assert.Contains("DS> File [] Doesn't Exist !!!", Out)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Blk As BlockTableRecord = Tr.GetObject(CType(Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForRead), BlockTable)("TAG"), OpenMode.ForRead)
      Dim Kinds = Blk.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead).GetType.Name).OrderBy(Function(n) n).ToList
      Assert.Equal({"AttributeDefinition", "Circle", "DBText", "Line"}, Kinds.ToArray)
      Dim Atts = SupExtBlockRef.GetAttributes(Tr.GetObject(Dwg.Ref2, OpenMode.ForRead))
      Assert.Equal("A2", Atts("KEY"))
      Assert.False(Atts.ContainsKey("DESC"))
      Assert.Equal("A1", SupExtBlockRef.GetAttributes(Tr.GetObject(Dwg.Ref1, OpenMode.ForRead))("KEY"))
    End Using
  End Sub

  ''' <summary>BlkMulWrt: every block ticked is written to a drawing of its name in the folder.</summary>
  <Fact>
  Public Sub MultiWriteWritesEachBlockToAFile()
    Dim Dwg As New BlkDrawing
    Dim Dir As String = Scratch()
    Dim Out As String = Drawing.Feed("", Sub()
                                           Using Frm As New BlkMultiWrite
                                             Frm.Show()
                                             Ctl(Of TextBox)(Frm, "FolNam").Text = Dir
                                             Assert.Equal({"TAG"}, Ctl(Of CheckedListBox)(Frm, "BlkLst").CheckedItems.Cast(Of String).ToArray)
                                             Frm.Accept.PerformClick()
                                           End Using
                                         End Sub)
    Assert.Contains("Seconds", Out)
    Dim Fil As String = Path.Combine(Dir, "TAG.dwg")
    Assert.True(File.Exists(Fil))
    Using Db As New Database(False, True)
      Db.ReadDwgFile(Fil, FileShare.Read, False, Nothing)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(CType(Tr.GetObject(Db.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace), OpenMode.ForRead)
        Assert.Equal(3, Ms.Cast(Of ObjectId).Count)
      End Using
    End Using
    ' Written again with Backup Existing Files ticked, the drawing there is kept as TAG.bak.
    Drawing.Feed("", Sub()
                       Using Frm As New BlkMultiWrite
                         Frm.Show()
                         Ctl(Of TextBox)(Frm, "FolNam").Text = Dir
                         Ctl(Of CheckBox)(Frm, "BakFil").Checked = True
                         Frm.Accept.PerformClick()
                       End Using
                     End Sub)
    Assert.True(File.Exists(Path.Combine(Dir, "TAG.bak")))
  End Sub

  ''' <summary>Runs the action while a timer answers the first modal list dialog that opens: the items named are chosen and OK pressed.</summary>
  Private Shared Sub Choosing(Items As String(), Act As Action)
    Drawing.WithDialog(Act, Sub(Dlg)
                              Dim Lst As ListBox = Dlg.Controls.OfType(Of ListBox).First
                              For Each Itm In Items
                                Lst.SetSelected(Lst.Items.IndexOf(Itm), True)
                              Next
                              Dlg.DialogResult = DialogResult.OK
                            End Sub)
  End Sub

  ''' <summary>BlkInsSng: the block chosen is inserted at each point until Enter; a drawing without blocks says so.</summary>
  <Fact>
  Public Sub InsertSingleInsertsAtEachPoint()
    Dim Dwg As New BlkDrawing
    Choosing({"TAG"}, Sub() Drawing.Feed("5,5" & vbLf & "6,6" & vbLf & vbLf, AddressOf BlkCmdUtils.InsertSingle))
    Dim Pts = Dwg.All(Of BlockReference)().Select(Function(b) b.Position).ToList
    Assert.Equal(4, Pts.Count)
    Assert.Contains(New Point3d(6, 6, 0), Pts)
    Dim Bare As New Drawing
    Assert.Contains("DS> No Blocks Defined !!!", Drawing.Feed("", AddressOf BlkCmdUtils.InsertSingle))
  End Sub

  ''' <summary>BlkInsMul: each block chosen is inserted once at its point.</summary>
  <Fact>
  Public Sub InsertMultiInsertsEachChosenBlock()
    Dim Dwg As New BlkDrawing
    Choosing({"TAG"}, Sub() Drawing.Feed("7,7" & vbLf, AddressOf BlkCmdUtils.InsertMulti))
    Assert.Contains(New Point3d(7, 7, 0), Dwg.All(Of BlockReference)().Select(Function(b) b.Position).ToList)
  End Sub

  ''' <summary>BlkLayAtt: each insert goes on the layer named by its text of the tag chosen, made when missing.</summary>
  <Fact>
  Public Sub LayerByAttrPutsInsertsOnTheirTextsLayer()
    Dim Dwg As New BlkDrawing
    Choosing({"KEY"}, Sub() Drawing.Feed(Dwg.Refs & vbLf, AddressOf BlkCmdUtils.LayerByAttr))
    Assert.Equal("A1", Dwg.Open(Of BlockReference)(Dwg.Ref1).Layer)
    Assert.Equal("A2", Dwg.Open(Of BlockReference)(Dwg.Ref2).Layer)
  End Sub

  ''' <summary>BlkRepIns: the picked insert becomes an insert of the block chosen, in its place and under its handle, keeping its attribute texts.</summary>
  <Fact>
  Public Sub ReplacementSwapsTheBlock()
    Dim Dwg As New BlkDrawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForWrite)
      Dim Blk As New BlockTableRecord With {.Name = "NEW"}
      Bt.Add(Blk) : Tr.AddNewlyCreatedDBObject(Blk, True)
      Blk.AppendEntity(New Line(Point3d.Origin, New Point3d(1, 1, 0)))
      Blk.AppendEntity(New AttributeDefinition(Point3d.Origin, "", "KEY", "Key", ObjectId.Null))
      Tr.Commit()
    End Using
    Choosing({"NEW"}, Sub() Drawing.Feed(Dwg.Ref2.Handle.ToString & vbLf, AddressOf BlkCmdUtils.Replacement))
    Dim Br As BlockReference = Dwg.Open(Of BlockReference)(Dwg.Ref2)
    Assert.Equal("NEW", Br.Name)
    Assert.Equal(New Point3d(20, 0, 0), Br.Position)
    Assert.Equal("A2", Dwg.Atts(Dwg.Ref2)("KEY"))
    Assert.Equal(2, Dwg.All(Of BlockReference)().Count)
  End Sub

  ''' <summary>BlkDatExp: the fields moved to the output list are written for each selected insert, here as CSV with a header.</summary>
  <Fact>
  Public Sub DataExportWritesTheChosenFields()
    Dim Dwg As New BlkDrawing
    Dim CsvFil As String = Path.Combine(Scratch(), "exp.csv")
    AppSupport.AppOidLst = New List(Of ObjectId) From {Dwg.Ref1, Dwg.Ref2}
    Using Frm As New BlkDataExport
      Frm.Show()
      Ctl(Of CheckBox)(Frm, "OutHed").Checked = True
      Ctl(Of CheckBox)(Frm, "UseQuo").Checked = False
      Dim Opt As ListBox = Ctl(Of ListBox)(Frm, "OptLst")
      Opt.SetSelected(Opt.Items.IndexOf("KEY"), True)
      Opt.SetSelected(Opt.Items.IndexOf(".INSPTX"), True)
      Ctl(Of Button)(Frm, "AddLst").PerformClick()
      Ctl(Of TextBox)(Frm, "FilNam").Text = Path.ChangeExtension(CsvFil, ".txt")
      Assert.Equal("Unsupported Output File Format", Drawing.MessageOf(Sub() Frm.Accept.PerformClick()))
      Ctl(Of TextBox)(Frm, "FilNam").Text = CsvFil
      Frm.Accept.PerformClick()
    End Using
    DotNetSupp.GenDataTable.CsvHdr = False ' the library's default again for the other tests' imports
    Dim Lines As String() = File.ReadAllLines(CsvFil)
    Assert.Equal(3, Lines.Length)
    Assert.Contains("KEY", Lines(0))
    Assert.Contains("A2", Lines(2))
    Assert.Contains("20", Lines(2))
  End Sub

  ''' <summary>BlkSumRep: the picked inserts are counted by block (the line is filtered out), one row each.</summary>
  <Fact>
  Public Sub SummaryReportCountsInsertsByBlock()
    Dim Dwg As New BlkDrawing
    Using Frm As New BlkSumReport
      Frm.Show()
      Drawing.Feed(Dwg.Refs & " " & Dwg.LineId.Handle.ToString & vbLf, Sub() Ctl(Of ToolStripButton)(Frm, "SelObj").PerformClick())
      Dim Grd As DataGridView = Ctl(Of DataGridView)(Frm, "PrcGrd")
      Assert.Equal(1, Grd.RowCount)
      Assert.Equal(2, CInt(Grd.Item("BlkCnt", 0).Value))
      Assert.Equal("TAG", Grd.Item("BlkNam", 0).Value)
    End Using
  End Sub

  ''' <summary>BlkSelAtt: the inserts whose attribute meets a row (block, tag, test, value) become the current selection.</summary>
  <Fact>
  Public Sub SelectByAttributeSelectsMatchingInserts()
    Dim Dwg As New BlkDrawing
    Dim Out As String = Drawing.Feed("", Sub()
                                           Using Frm As New BlkSelectAtt
                                             Frm.Show()
                                             Ctl(Of DataGridView)(Frm, "PrcGrd").Rows.Add("TAG", "KEY", "=", "A2")
                                             Frm.MakSel.PerformClick()
                                           End Using
                                         End Sub)
    Assert.Contains("(1) Objects Selected", Out)
    Assert.Equal({Dwg.Ref2}, Dwg.Doc.Editor.SelectImplied.Value.GetObjectIds)
  End Sub

  ''' <summary>BlkInsPlc: each row of the data file places the block at its X, Y, its columns named like tags filling the attributes.</summary>
  <Fact>
  Public Sub PlaceInsertsOneBlockPerRow()
    Dim Dwg As New BlkDrawing
    Dim CsvFil As String = Path.Combine(Scratch(), "plc.csv")
    File.WriteAllLines(CsvFil, {"X,Y,KEY", "100,5,P1", "110,5,P2"})
    Drawing.Feed("", Sub()
                       Using Frm As New BlkPlace
                         Frm.Show()
                         Frm.FilNam.Text = CsvFil
                         Frm.TblRet.PerformClick()
                         Frm.BlkNam.Text = "TAG"
                         Frm.BlkHor.Text = "[X]" : Frm.BlkVer.Text = "[Y]" : Frm.BlkElv.Text = "0"
                         Frm.BlkScl.Text = "1" : Frm.BlkRot.Text = "0"
                         Frm.Accept.PerformClick()
                       End Using
                     End Sub)
    Dim NewRef As BlockReference = Dwg.All(Of BlockReference)().Single(Function(b) b.Position = New Point3d(110, 5, 0))
    Assert.Equal("P2", Dwg.Atts(NewRef.ObjectId)("KEY"))
    Assert.Equal(4, Dwg.All(Of BlockReference)().Count)
    ' In a drawing with no blocks the table's fields are listed all the same.
    Dim Bare As New Drawing
    Using Frm As New BlkPlace
      Assert.Equal("No Blocks Found!", Drawing.MessageOf(Sub() Frm.Show()))
      Frm.FilNam.Text = CsvFil
      Frm.TblRet.PerformClick()
      Assert.Contains("[X]", Frm.BlkHor.Items.Cast(Of String))
    End Using
  End Sub

  ''' <summary>BlkAttPop: each picked insert takes the row whose key column holds its key text: every column named like one of its tags fills it.</summary>
  <Fact>
  Public Sub PopulateFillsAttributesFromTheKeysRow()
    Dim Dwg As New BlkDrawing
    Dim CsvFil As String = Path.Combine(Scratch(), "pop.csv")
    File.WriteAllLines(CsvFil, {"KEY,DESC", "A2,second", "A1,first"})
    Dim Populate As Action = Sub() Drawing.Feed(Dwg.Refs & " " & Dwg.LineId.Handle.ToString & vbLf, Sub()
                                                                       Using Frm As New AttPopulate
                                                                         Frm.Show()
                                                                         Frm.SelObj.PerformClick()
                                                                         Frm.AttLst.Text = "KEY"
                                                                         Frm.FilNam.Text = CsvFil
                                                                         Frm.TblRet.PerformClick()
                                                                         Frm.Accept.PerformClick()
                                                                       End Using
                                                                     End Sub)
    Populate()
    Assert.Equal("first", Dwg.Atts(Dwg.Ref1)("DESC"))
    Assert.Equal("second", Dwg.Atts(Dwg.Ref2)("DESC"))
    ' Keys and headers match in any case.
    File.WriteAllLines(CsvFil, {"Key,Desc", "a1,third"})
    Populate()
    Assert.Equal("third", Dwg.Atts(Dwg.Ref1)("DESC"))
  End Sub

  ''' <summary>BlkRedQui: each block chosen is redefined from the drawing of its name found in the search path.</summary>
  <Fact>
  Public Sub QuickRedefineTakesTheDrawingFromTheSearchPath()
    Dim Dir As String = Scratch()
    Dim Src As New Drawing
    Src.Doc.Database.SaveAs(Path.Combine(Dir, "TAG.dwg"), DwgVersion.Current)
    Dim Dwg As New BlkDrawing
    Bricscad.ApplicationServices.Application.SetSystemVariable("SRCHPATH", Dir)
    Try
      Dim Out As String = ""
      Choosing({"TAG"}, Sub() Out = Drawing.Feed("", AddressOf BlkCmdUtils.Redefine))
      Assert.Contains("DS> Total of (1) Blocks Redefined", Out)
    Finally
      Bricscad.ApplicationServices.Application.SetSystemVariable("SRCHPATH", "")
    End Try
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Blk As BlockTableRecord = Tr.GetObject(CType(Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForRead), BlockTable)("TAG"), OpenMode.ForRead)
      Assert.Contains("Line", Blk.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead).GetType.Name))
    End Using
  End Sub

  ''' <summary>BlkLegGen: a table of the chosen blocks (symbol, name, count) is placed at the point given; the symbol cell shows the block.</summary>
  <Fact>
  Public Sub LegendTablesTheChosenBlocks()
    Dim Cells = LegendCells(New BlkDrawing, True)
    Assert.Contains("block TAG", Cells)
    Assert.Contains("TAG", Cells)
    Assert.Contains("2", Cells)
  End Sub

  ''' <summary>The cells of the legend table that BlkLegend places at (0,50) for the drawing's blocks (with PickFirst, the first listed chosen), symbols, names and counts: a cell's text, or "block NAME" for a cell that shows a block.</summary>
  Private Shared Function LegendCells(Dwg As BlkDrawing, PickFirst As Boolean) As List(Of String)
    Drawing.Feed("0,50" & vbLf, Sub()
                                  Using Frm As New BlkLegend
                                    Frm.Show()
                                    If PickFirst Then Ctl(Of ListBox)(Frm, "BlkLst").SetSelected(0, True)
                                    Ctl(Of CheckBox)(Frm, "FldNam").Checked = True
                                    Ctl(Of CheckBox)(Frm, "FldCnt").Checked = True
                                    Ctl(Of CheckBox)(Frm, "FldSym").Checked = True
                                    Ctl(Of CheckBox)(Frm, "FldDes").Checked = False
                                    Frm.Accept.PerformClick()
                                  End Using
                                End Sub)
    Dim Tbl As Table = Dwg.All(Of Table)().Single
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Return Enumerable.Range(0, Tbl.Rows.Count).SelectMany(Function(r) Enumerable.Range(0, Tbl.Columns.Count).Select(Function(c) If(Tbl.BlockTableRecordId(r, c).IsNull, Tbl.Cells(r, c).TextString, "block " & CType(Tr.GetObject(Tbl.BlockTableRecordId(r, c), OpenMode.ForRead), BlockTableRecord).Name))).ToList
    End Using
  End Function

  ''' <summary>BlkAttGrd: the picked inserts are rows of their attribute texts; a row edited (marked red) is written back on OK; an empty pick says so.</summary>
  <Fact>
  Public Sub GridEditWritesEditedRows()
    Dim Dwg As New BlkDrawing
    Dim Out As String = Drawing.Feed(vbLf & Dwg.Refs & vbLf & Dwg.Refs & vbLf, Sub()
                                                               Using Frm As New AttGridEdit
                                                                 Frm.Show()
                                                                 Dim Pik As ToolStripButton = Ctl(Of ToolStripButton)(Frm, "SelPik")
                                                                 Pik.PerformClick()
                                                                 Pik.PerformClick()
                                                                 Dim Grd As DataGridView = Ctl(Of DataGridView)(Frm, "PrcGrd")
                                                                 Assert.Equal(2, Grd.RowCount)
                                                                 ' The same inserts picked again are not listed twice.
                                                                 Pik.PerformClick()
                                                                 Assert.Equal(2, Grd.RowCount)
                                                                 Dim Row As DataGridViewRow = Grd.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.Tag, ObjectId) = Dwg.Ref2)
                                                                 Row.Cells("_DESC").Value = "edited"
                                                                 Row.Cells("_DESC").Style.ForeColor = System.Drawing.Color.Red
                                                                 Ctl(Of ToolStripButton)(Frm, "Accept").PerformClick()
                                                               End Using
                                                             End Sub)
    Assert.Contains("DS> No Blocks w/Attributes Selected!", Out)
    Assert.Equal("edited", Dwg.Atts(Dwg.Ref2)("DESC"))
    Assert.Equal("d1", Dwg.Atts(Dwg.Ref1)("DESC"))
  End Sub

  ''' <summary>BlkAttMul: the single-line tag chosen becomes multiline in the definition (at the width given); the inserts' attributes are remade from it, multiline at that width, keeping their texts.</summary>
  <Fact>
  Public Sub MultilineTurnsTheChosenTagMultiline()
    Dim Dwg As New BlkDrawing
    Using Frm As New AttMultiline
      Frm.Show()
      Ctl(Of ListBox)(Frm, "BlkLst").SetSelected(Ctl(Of ListBox)(Frm, "BlkLst").Items.IndexOf("TAG"), True)
      Dim Sng As ListBox = Ctl(Of ListBox)(Frm, "SngLst")
      Sng.SetSelected(Sng.Items.IndexOf("TAG|DESC"), True)
      Ctl(Of TextBox)(Frm, "WidVal").Text = "5"
      Ctl(Of Button)(Frm, "Accept").PerformClick()
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Blk As BlockTableRecord = Tr.GetObject(CType(Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForRead), BlockTable)("TAG"), OpenMode.ForRead)
      Dim Defs = Blk.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of AttributeDefinition).ToList
      Dim Desc As AttributeDefinition = Defs.Single(Function(d) d.Tag = "DESC")
      Assert.True(Desc.IsMTextAttributeDefinition)
      Assert.Equal(5.0, Desc.MTextAttributeDefinition.Width)
      Assert.False(Defs.Single(Function(d) d.Tag = "KEY").IsMTextAttributeDefinition)
      Dim Att As AttributeReference = CType(Tr.GetObject(Dwg.Ref2, OpenMode.ForRead), BlockReference).AttributeCollection.Cast(Of ObjectId).Select(Function(i) CType(Tr.GetObject(i, OpenMode.ForRead), AttributeReference)).Single(Function(a) a.Tag = "DESC")
      Assert.True(Att.IsMTextAttribute)
      Assert.Equal(5.0, Att.MTextAttribute.Width)
    End Using
    Assert.Equal("d2", Dwg.Atts(Dwg.Ref2)("DESC"))
    ' Saved and read back, the definition and the attribute are still multiline at that width.
    Dim Fil As String = Path.Combine(Scratch(), "mul.dwg")
    Dwg.Doc.Database.SaveAs(Fil, DwgVersion.Current)
    Using Db As New Database(False, True)
      Db.ReadDwgFile(Fil, FileShare.Read, False, Nothing)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        Dim Blk As BlockTableRecord = Tr.GetObject(CType(Tr.GetObject(Db.BlockTableId, OpenMode.ForRead), BlockTable)("TAG"), OpenMode.ForRead)
        Dim Desc As AttributeDefinition = Blk.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of AttributeDefinition).Single(Function(d) d.Tag = "DESC")
        Assert.True(Desc.IsMTextAttributeDefinition)
        Assert.Equal(5.0, Desc.MTextAttributeDefinition.Width)
        Dim Att As AttributeReference = CType(Tr.GetObject(Db.GetObjectId(False, Dwg.Ref2.Handle, 0), OpenMode.ForRead), BlockReference).AttributeCollection.Cast(Of ObjectId).Select(Function(i) CType(Tr.GetObject(i, OpenMode.ForRead), AttributeReference)).Single(Function(a) a.Tag = "DESC")
        Assert.True(Att.IsMTextAttribute)
        Assert.Equal(5.0, Att.MTextAttribute.Width)
        Assert.Equal("d2", Att.TextString)
      End Using
    End Using
  End Sub

  ''' <summary>BlkAttOrd: Reverse puts the tags in the other order; OK redefines the block in that order and renames each insert's attributes to follow it, each keeping its text.</summary>
  <Fact>
  Public Sub OrderReversesTheAttributes()
    Dim Dwg As New BlkDrawing
    Drawing.Feed("", Sub()
                       Using Frm As New AttOrder
                         Frm.Show()
                         Ctl(Of ComboBox)(Frm, "BlkLst").Text = "TAG"
                         Ctl(Of ToolStripButton)(Frm, "TbrRev").PerformClick()
                         Ctl(Of CheckBox)(Frm, "RedBlk").Checked = True
                         Ctl(Of RadioButton)(Frm, "AttAll").Checked = True
                         Frm.Accept.PerformClick()
                       End Using
                     End Sub)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Blk As BlockTableRecord = Tr.GetObject(CType(Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForRead), BlockTable)("TAG"), OpenMode.ForRead)
      Assert.Equal({"DESC", "KEY"}, Blk.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of AttributeDefinition).Select(Function(d) d.Tag).ToArray)
      Dim First As AttributeReference = Tr.GetObject(CType(Tr.GetObject(Dwg.Ref1, OpenMode.ForRead), BlockReference).AttributeCollection.Cast(Of ObjectId).First, OpenMode.ForRead)
      Assert.Equal("DESC", First.Tag)
      Assert.Equal("d1", First.TextString)
    End Using
  End Sub

  ''' <summary>BlkInsInc: the block is inserted at each point until cancel, turned by the angle typed in degrees, the tag chosen numbered from the start by the step.</summary>
  <Fact>
  Public Sub InsertIncrementNumbersEachInsert()
    Dim Dwg As New BlkDrawing
    Drawing.Feed("1,1" & vbLf & "2,2" & vbLf & "*cancel*" & vbLf, Sub()
                                                                   Using Frm As New BlkInsertIncr
                                                                     Frm.Show()
                                                                     Ctl(Of ListBox)(Frm, "AttLst").SelectedItem = "KEY"
                                                                     Ctl(Of TextBox)(Frm, "BegVal").Text = "10"
                                                                     Ctl(Of TextBox)(Frm, "IncVal").Text = "5"
                                                                     Ctl(Of TextBox)(Frm, "InsRot").Text = "90"
                                                                     Frm.Accept.PerformClick()
                                                                   End Using
                                                                 End Sub)
    Dim Brs = Dwg.All(Of BlockReference)()
    Assert.Equal(4, Brs.Count)
    Assert.Equal("15", Dwg.Atts(Brs.Single(Function(b) b.Position = New Point3d(2, 2, 0)).ObjectId)("KEY"))
    Assert.Equal(Math.PI / 2, Brs.Single(Function(b) b.Position = New Point3d(2, 2, 0)).Rotation, 9)
  End Sub

  ''' <summary>BlkInqRev: the dialog lists the blocks and shows a picture of the one chosen (its circle drawn black); Export to DWG writes it.</summary>
  <Fact>
  Public Sub ReviewShowsThePictureOfTheBlock()
    Dim Dwg As New BlkDrawing
    Using Frm As New BlkReview
      Frm.Show()
      Assert.Equal("TAG", Ctl(Of ListBox)(Frm, "BlkLst").Text)
      Dim Bmp As System.Drawing.Bitmap = Ctl(Of PictureBox)(Frm, "PicBox").Image
      Dim Dark As Boolean = Enumerable.Range(0, Bmp.Width).Any(Function(x) Enumerable.Range(0, Bmp.Height).Any(Function(y) Bmp.GetPixel(x, y).R < 128))
      Assert.True(Dark)
      ' Export to DWG writes the chosen block to the file named.
      Dim DwgFil As String = Path.Combine(Scratch(), "TAG.dwg")
      Drawing.AnswerFiles({DwgFil}, Sub() Ctl(Of ToolStripItem)(Frm, "TbrExp").PerformClick())
      Assert.True(File.Exists(DwgFil))
    End Using
  End Sub

  ''' <summary>BlkDefMgr: the blocks are listed; "none explodable" is kept by OK, undone by Cancel.</summary>
  <Fact>
  Public Sub DefinitionManagerChangesCommitOnOk()
    Dim Dwg As New BlkDrawing
    Dim Explodable = Function() As Boolean
                       Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
                         Return CType(Tr.GetObject(CType(Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForRead), BlockTable)("TAG"), OpenMode.ForRead), BlockTableRecord).Explodable
                       End Using
                     End Function
    Using Frm As New BlkDefManager
      Frm.Show()
      Assert.Equal(1, Ctl(Of DataGridView)(Frm, "PrcGrd").RowCount)
      Ctl(Of ToolStripMenuItem)(Frm, "TbrEx0").PerformClick()
      Ctl(Of Button)(Frm, "Cancel").PerformClick()
    End Using
    Assert.True(Explodable())
    Using Frm As New BlkDefManager
      Frm.Show()
      Ctl(Of ToolStripMenuItem)(Frm, "TbrEx0").PerformClick()
      Ctl(Of Button)(Frm, "Accept").PerformClick()
    End Using
    Assert.False(Explodable())
  End Sub

  ''' <summary>BlkDefMgr: Clone copies the block chosen under a new name at its base point; Export writes a block (B2, holding an insert of B1) with the blocks that it uses to a drawing that Import makes a block of in another drawing.</summary>
  <Fact>
  Public Sub DefinitionManagerClonesExportsAndImports()
    Dim Dwg As New BlkDrawing, Dir As String = Scratch()
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForWrite)
      Dim B1 As New BlockTableRecord With {.Name = "B1", .Origin = New Point3d(5, 5, 0)}, B2 As New BlockTableRecord With {.Name = "B2"}
      Bt.Add(B1) : Tr.AddNewlyCreatedDBObject(B1, True)
      B1.AppendEntity(New Circle(New Point3d(5, 5, 0), Vector3d.ZAxis, 1))
      Bt.Add(B2) : Tr.AddNewlyCreatedDBObject(B2, True)
      B2.AppendEntity(New BlockReference(Point3d.Origin, B1.ObjectId))
      Tr.Commit()
    End Using
    Dim Pick = Sub(Frm As BlkDefManager, Nam As String)
                 Dim Grd As DataGridView = Ctl(Of DataGridView)(Frm, "PrcGrd")
                 Dim Row As DataGridViewRow = Grd.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("BlkNam").Value) = Nam)
                 Grd.CurrentCell = Row.Cells(0) : Grd.ClearSelection() : Row.Selected = True
               End Sub
    Using Frm As New BlkDefManager
      Frm.Show()
      Pick(Frm, "B1")
      Ctl(Of ToolStripItem)(Frm, "TbrClo").PerformClick()
      Pick(Frm, "B2")
      Drawing.AnswerDialogForm(Sub(Fbd)
                                 Fbd.SelectedPath = Dir
                                 CType(GetType(FolderBrowserDialog).GetField("okButton", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Fbd), Button).PerformClick()
                               End Sub, Sub() Ctl(Of ToolStripItem)(Frm, "TbrExp").PerformClick())
      Ctl(Of Button)(Frm, "Accept").PerformClick()
    End Using
    Dim Blocks = Function(D As Drawing) As Dictionary(Of String, BlockTableRecord)
                   Using Tr As Transaction = D.Doc.Database.TransactionManager.StartTransaction
                     Return CType(Tr.GetObject(D.Doc.Database.BlockTableId, OpenMode.ForRead), BlockTable).Cast(Of ObjectId).Select(Function(i) CType(Tr.GetObject(i, OpenMode.ForRead), BlockTableRecord)).ToDictionary(Function(b) b.Name)
                   End Using
                 End Function
    Assert.Equal(New Point3d(5, 5, 0), Blocks(Dwg).Single(Function(b) b.Key.StartsWith("B1-")).Value.Origin)
    Dim Other As New Drawing
    Using Frm As New BlkDefManager
      Frm.Show()
      Drawing.AnswerFiles({Path.Combine(Dir, "B2.dwg")}, Sub() Ctl(Of ToolStripItem)(Frm, "TbrImp").PerformClick())
      Ctl(Of Button)(Frm, "Accept").PerformClick()
    End Using
    Dim Imp As Dictionary(Of String, BlockTableRecord) = Blocks(Other)
    Using Tr As Transaction = Other.Doc.Database.TransactionManager.StartTransaction
      Dim Ins As BlockReference = Tr.GetObject(Imp("B2").Cast(Of ObjectId).Single, OpenMode.ForRead)
      Assert.Equal(Imp("B1").ObjectId, Ins.BlockTableRecord)
      Assert.Equal(New Point3d(5, 5, 0), Imp("B1").Origin)
      Assert.IsType(Of Circle)(Tr.GetObject(Imp("B1").Cast(Of ObjectId).Single, OpenMode.ForRead))
    End Using
  End Sub

  ''' <summary>BlkAttEva: the panel sums up the numeric attributes of the current selection by block and tag, again each time the selection changes.</summary>
  <Fact>
  Public Sub EvaluationSumsNumericAttributesOfTheSelection()
    Dim Dwg As New BlkDrawing
    DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", "BlkAttEva", "TogByb", True)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      SupExtBlockRef.SetAttributes(Tr.GetObject(Dwg.Ref1, OpenMode.ForWrite), New Dictionary(Of String, String) From {{"DESC", "2.5"}})
      SupExtBlockRef.SetAttributes(Tr.GetObject(Dwg.Ref2, OpenMode.ForWrite), New Dictionary(Of String, String) From {{"DESC", "4.5"}})
      Tr.Commit()
    End Using
    ' The command shows the panel in a palette; here a plain window holds it.
    Using Frm As New Form, Pnl As New AttEvaluation
      Frm.Controls.Add(Pnl)
      Frm.Show()
      Drawing.Feed("", Sub() Dwg.Doc.Editor.SetImpliedSelection({Dwg.Ref1, Dwg.Ref2, Dwg.LineId}))
      Dim Row As DataGridViewRow = Ctl(Of DataGridView)(Pnl, "PrcGrd").Rows.Cast(Of DataGridViewRow).Single
      Assert.Equal({"TAG", "DESC", "2", "7.00"}, Row.Cells.Cast(Of DataGridViewCell).Take(4).Select(Function(c) CStr(c.Value)).ToArray)
      ' By Block turned off, the rows are grouped by tag alone.
      Ctl(Of ToolStripButton)(Pnl, "TogByb").Checked = False
      Row = Ctl(Of DataGridView)(Pnl, "PrcGrd").Rows.Cast(Of DataGridViewRow).Single
      Assert.Equal({"", "DESC", "2", "7.00"}, Row.Cells.Cast(Of DataGridViewCell).Take(4).Select(Function(c) CStr(c.Value)).ToArray)
      Ctl(Of ToolStripButton)(Pnl, "TogByb").Checked = True
    End Using
    ' Closed, the panel no longer follows the selection.
    Drawing.Feed("", Sub() Dwg.Doc.Editor.SetImpliedSelection({Dwg.Ref1}))
  End Sub

  ''' <summary>
  ''' BlkDynSta, BlkVisStd: only a dynamic insert is changed; the picked inserts, which are not
  ''' dynamic (the line filtered out, or refused when picked), keep their block.
  ''' </summary>
  <Fact>
  Public Sub StaticInsertsStayAsTheyAre()
    Dim Dwg As New BlkDrawing
    Drawing.Feed(Dwg.Refs & " " & Dwg.LineId.Handle.ToString & vbLf, AddressOf BlkCmdUtils.DynToStatic)
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & Dwg.Ref1.Handle.ToString & vbLf, AddressOf BlkCmdUtils.DynVisToStd)
    Assert.Contains("Select only INSERT objects !!!", Out)
    Assert.Equal("TAG", Dwg.Open(Of BlockReference)(Dwg.Ref1).Name)
    Assert.Equal("TAG", Dwg.Open(Of BlockReference)(Dwg.Ref2).Name)
  End Sub

  ''' <summary>The block test drawing with a dynamic block Door and two dynamic inserts of it, each on its anonymous block (a line): Dyn(0) at (0,100) Open and 900 wide, Dyn(1) at (0,200) Closed and 1000 wide.</summary>
  Private Class DynDrawing
    Inherits BlkDrawing
    Public Dyn(1) As ObjectId
    Public Sub New()
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Bt As BlockTable = Tr.GetObject(Doc.Database.BlockTableId, OpenMode.ForWrite)
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
        Dim Def As New BlockTableRecord With {.Name = "Door", .IsDynamicBlock = True}
        Bt.Add(Def) : Tr.AddNewlyCreatedDBObject(Def, True)
        Dim States() As String = {"Open", "Closed"}, Widths() As Double = {900, 1000}
        For i As Integer = 0 To 1
          Dim Ano As New BlockTableRecord With {.Name = "*U" & (i + 1)}
          Bt.Add(Ano) : Tr.AddNewlyCreatedDBObject(Ano, True)
          Ano.AppendEntity(New Line(Point3d.Origin, New Point3d(Widths(i), 0, 0)))
          Dim Ref As New BlockReference(New Point3d(0, 100 * (i + 1), 0), Ano.ObjectId) With {.DynamicBlockTableRecord = Def.ObjectId}
          Ref.DynamicBlockReferencePropertyCollection.Add(New DynamicBlockReferenceProperty With {.PropertyName = "Visibility", .Value = States(i)})
          Ref.DynamicBlockReferencePropertyCollection.Add(New DynamicBlockReferenceProperty With {.PropertyName = "Width", .Value = Widths(i)})
          Dyn(i) = Ms.AppendEntity(Ref)
        Next
        Tr.Commit()
      End Using
    End Sub
  End Class

  ''' <summary>BlkVisStd: the picked dynamic insert becomes an insert of a new block named after its Visibility state (the name offered), holding its geometry.</summary>
  <Fact>
  Public Sub VisibilityToStandardMakesTheStatesBlock()
    Dim Dwg As New DynDrawing
    ' Another insert shares the picked insert's block, and keeps its geometry.
    Dim Shr As ObjectId = Drawing.Add(Dwg, New BlockReference(New Point3d(0, 300, 0), Dwg.Open(Of BlockReference)(Dwg.Dyn(0)).BlockTableRecord))
    Drawing.AnswerWindows(Scratch(), {Nothing}, Sub() Drawing.Feed(Dwg.Dyn(0).Handle.ToString & vbLf, AddressOf BlkCmdUtils.DynVisToStd))
    Assert.Equal(900.0, Dwg.Open(Of BlockReference)(Shr).GeometricExtents.MaxPoint.X, 6)
    Dim NewRef As BlockReference = Dwg.All(Of BlockReference)().Single(Function(b) b.Name = "DoorOpen")
    Assert.Equal(New Point3d(0, 100, 0), NewRef.Position)
    Assert.Equal(900.0, NewRef.GeometricExtents.MaxPoint.X, 6)
    Assert.True(Dwg.Dyn(0).IsErased)
    ' A name that exists leaves the insert as it was.
    Drawing.AnswerWindows(Scratch(), {"DoorOpen"}, Sub() Drawing.Feed(Dwg.Dyn(1).Handle.ToString & vbLf, AddressOf BlkCmdUtils.DynVisToStd))
    Assert.True(Dwg.Open(Of BlockReference)(Dwg.Dyn(1)).IsDynamicBlock)
  End Sub

  ''' <summary>BlkDynSta: the picked dynamic inserts are made static, each keeping its own geometry.</summary>
  <Fact>
  Public Sub DynamicToStaticKeepsEachInsertsGeometry()
    Dim Dwg As New DynDrawing
    Drawing.Feed(Dwg.Dyn(0).Handle.ToString & " " & Dwg.Dyn(1).Handle.ToString & vbLf, AddressOf BlkCmdUtils.DynToStatic)
    Dim Brs = Dwg.Dyn.Select(Function(i) Dwg.Open(Of BlockReference)(i)).ToList
    Assert.All(Brs, Sub(b) Assert.False(b.IsDynamicBlock))
    Assert.Equal({900.0, 1000.0}, Brs.Select(Function(b) b.GeometricExtents.MaxPoint.X))
  End Sub

  ''' <summary>BlkLegGen: the dynamic block is chosen as the blocks inserted are, and its inserts get one row for each Visibility state.</summary>
  <Fact>
  Public Sub LegendRowsEachVisibilityState()
    Dim Cells = LegendCells(New DynDrawing, False)
    Assert.Contains("Door (Open)", Cells)
    Assert.Contains("Door (Closed)", Cells)
    ' With its visibility parameter named otherwise, the inserts are counted under the block's name.
    Dim Dwg As New DynDrawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dwg.Dyn.ToList.ForEach(Sub(i) CType(Tr.GetObject(i, OpenMode.ForWrite), BlockReference).DynamicBlockReferencePropertyCollection(0).PropertyName = "Visibility1")
      Tr.Commit()
    End Using
    Cells = LegendCells(Dwg, False)
    Assert.Equal("2", Cells(Cells.IndexOf("Door") - 1))
  End Sub

  ''' <summary>BlkSumRep: dynamic inserts are counted under their dynamic block by the value of the property matched.</summary>
  <Fact>
  Public Sub SummaryReportCountsDynamicInsertsByValue()
    Dim Dwg As New DynDrawing
    Using Frm As New BlkSumReport
      Frm.Show()
      Ctl(Of ToolStripTextBox)(Frm, "PrpMth").Text = "Visibility*,Lookup*"
      Drawing.Feed(Dwg.Dyn(0).Handle.ToString & " " & Dwg.Dyn(1).Handle.ToString & vbLf, Sub() Ctl(Of ToolStripButton)(Frm, "SelObj").PerformClick())
      Dim Grd As DataGridView = Ctl(Of DataGridView)(Frm, "PrcGrd")
      Assert.Equal({"Door", "Door"}, {Grd.Item("BlkNam", 0).Value, Grd.Item("BlkNam", 1).Value})
      Assert.Equal({"Closed", "Open"}, {Grd.Item("BlkPrp", 0).Value, Grd.Item("BlkPrp", 1).Value})
      Assert.Equal({1, 1}, {CInt(Grd.Item("BlkCnt", 0).Value), CInt(Grd.Item("BlkCnt", 1).Value)})
    End Using
  End Sub

  ''' <summary>BlkDatImp: each row of the file chosen goes to the insert of its .Handle, or (without .Handle) to the insert whose attribute of the tag chosen holds the row's value: its place and the attributes of its columns.</summary>
  <Fact>
  Public Sub DataImportAppliesRowsToTheirInserts()
    Dim Dwg As New BlkDrawing
    Dim CsvFil As String = Path.Combine(Scratch(), "imp.csv")
    File.WriteAllLines(CsvFil, {".Handle,.INSPTX,.INSPTY,.INSPTZ,DESC", "'" & Dwg.Ref2.Handle.ToString & ",30,40,0,imported"})
    DotNetSupp.GenDataTable.CsvHdr = True ' as BlkDatExp sets it when it writes the header line
    Dim KeyFil As String = Path.Combine(Path.GetDirectoryName(CsvFil), "key.csv")
    File.WriteAllLines(KeyFil, {"KEY,.BLOCKNAME,DESC", "A1,TAG,keyed"})
    Dim PickKey As Action(Of Form) = Sub(Dlg)
                                       Drawing.Ctl(Dlg, "LstBox").SelectedItem = "KEY"
                                       Dlg.DialogResult = DialogResult.OK
                                     End Sub
    Try
      Drawing.AnswerFiles({CsvFil}, Sub() Drawing.Feed("", AddressOf BlkCmdUtils.DataImport))
      Assert.Equal("imported", Dwg.Atts(Dwg.Ref2)("DESC"))
      Assert.Equal(New Point3d(30, 40, 0), Dwg.Open(Of BlockReference)(Dwg.Ref2).Position)
      Assert.Equal("d1", Dwg.Atts(Dwg.Ref1)("DESC"))
      Drawing.AnswerFiles({KeyFil}, Sub() Drawing.WithDialog(Sub() Drawing.Feed("", AddressOf BlkCmdUtils.DataImport), PickKey, "GenSelectCls"))
    Finally
      DotNetSupp.GenDataTable.CsvHdr = False
    End Try
    Assert.Equal("keyed", Dwg.Atts(Dwg.Ref1)("DESC"))
    Assert.Equal(2, Dwg.All(Of BlockReference).Count)
  End Sub
End Class
