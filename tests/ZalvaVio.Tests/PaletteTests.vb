Imports System.Reflection
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports ZalvaVio

''' <summary>
''' The palette commands (AnnKeyNot, AnnFldCus, BlkAttEva, TblSubSel, ObjDatMgr, LyoMgrDia, ImgLnkBro,
''' DwgHisDia), each run as AppCommands runs it behind the licence gate: a palette set holding a new
''' control of the plug-in, shown, its job done through the control's own handlers.
''' </summary>
Public Class PaletteTests

  ''' <summary>Builds the palette as the command does, shows it, runs the job and closes it (the control disposed, the host events it leaves hooked dropped).</summary>
  Private Shared Sub InPalette(Of T As {System.Windows.Forms.Control, New})(Name As String, Job As Action(Of T))
    Dim Pal As New Bricscad.Windows.PaletteSet(Name, Guid.NewGuid)
    Dim Ctl As New T
    Pal.Add(Name, Ctl)
    Pal.Visible = True
    Try
      Job(Ctl)
    Finally
      Pal.Dispose()
      For Each Src As Object In {Application.DocumentManager, Application.DocumentManager.MdiActiveDocument, LayoutManager.Current}
        Drawing.Unhook(Src, Ctl)
      Next
    End Try
  End Sub
  ''' <summary>A control (or tool strip item) of the palette control by its field's name.</summary>
  Private Shared Function Member(Ctl As Object, Name As String) As Object
    Return Ctl.GetType.GetProperty(Name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(Ctl)
  End Function
  ''' <summary>Clicks the button named with the command line answered by the lines given; returns what it wrote.</summary>
  Private Shared Function Click(Ctl As Object, Name As String, Optional Answers As String = "") As String
    Return Drawing.Feed(Answers, Sub() Member(Ctl, Name).PerformClick())
  End Function
  Private Shared Function Entities(Of T As Entity)(Dwg As Drawing) As List(Of T)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Return Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of T).ToList
    End Using
  End Function

  ''' <summary>AnnKeyNot: the note typed is placed as a leader text at the two points given.</summary>
  <Fact>
  Public Sub KeyNotesPlacesNote()
    Dim Dwg As New Drawing
    InPalette(Of AnnKeyNotes)("AnnKeyNot", Sub(Pal)
                                             Member(Pal, "PlcTxt").Text = "KN-2 TYPICAL"
                                             Member(Pal, "CmdOpt").Text = "LeaderText"
                                             Click(Pal, "CmdPrc", "30,5" & vbLf & "35,8" & vbLf)
                                           End Sub)
    Dim Ml As MLeader = Entities(Of MLeader)(Dwg).Single
    Assert.Equal("KN-2 TYPICAL", Ml.MText.Contents)
    Assert.Equal(New Point3d(35, 8, 0), Ml.GetLastVertex(0))
  End Sub

  ''' <summary>BlkAttEva: the numeric attributes of the inserts picked first are counted and summed per block and tag.</summary>
  <Fact>
  Public Sub AttEvaluationSumsPickedAttributes()
    Dim Dwg As New Drawing
    Dim Refs As New List(Of ObjectId)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Bt As BlockTable = Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForWrite)
      Dim Blk As New BlockTableRecord With {.Name = "PIPE"}
      Bt.Add(Blk) : Tr.AddNewlyCreatedDBObject(Blk, True)
      Blk.AppendEntity(New AttributeDefinition(Point3d.Origin, "0", "LEN", "Length", ObjectId.Null))
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      For Each Len As String In {"1.25", "3", "4.5"}
        Refs.Add(SupExtBlockRec.AddInsert(Ms, Blk, New Point3d(Refs.Count * 10, 20, 0), 1, 0, New Dictionary(Of String, String) From {{"LEN", Len}}).ObjectId)
      Next
      Tr.Commit()
    End Using
    InPalette(Of AttEvaluation)("BlkAttEva", Sub(Pal)
                                               Dwg.Doc.Editor.SetImpliedSelection(Refs.Concat({Dwg.LineId}).ToArray)
                                               Dim Row As System.Windows.Forms.DataGridViewRow = CType(Member(Pal, "PrcGrd"), System.Windows.Forms.DataGridView).Rows(0)
                                               Assert.Equal({"PIPE", "LEN", "3", "8.75", "2.92", "1.25", "4.50"}, Enumerable.Range(0, 7).Select(Function(i) CStr(Row.Cells(i).Value)).ToArray)
                                             End Sub)
  End Sub

  ''' <summary>TblSubSel: Fill Contents numbers the sub-selected cells of the table picked first, prefix and all; two columns are refused.</summary>
  <Fact>
  Public Sub SubSelectionFillsCells()
    Dim Dwg As New Drawing
    Dim TblId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Tbl As New Table With {.Position = New Point3d(50, 0, 0)}
      Tbl.SetSize(4, 2)
      TblId = Ms.AppendEntity(Tbl)
      Tbl.SubSelection = CellRange.Create(Tbl, 1, 0, 3, 0)
      Tr.Commit()
    End Using
    Dwg.Doc.Editor.SetImpliedSelection({TblId})
    InPalette(Of TblSubSelection)("TblSubSel", Sub(Pal)
                                                 Member(Pal, "CmdLst").SelectedIndex = 4
                                                 Member(Pal, "FilBeg").Text = "1"
                                                 Member(Pal, "FilInc").Text = "2"
                                                 Member(Pal, "FilPre").Text = "P-"
                                                 Member(Pal, "FilSuf").Text = ""
                                                 Click(Pal, "AppPrc")
                                                 Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
                                                   Dim Tbl As Table = Tr.GetObject(TblId, OpenMode.ForWrite)
                                                   Tbl.SubSelection = CellRange.Create(Tbl, 1, 0, 1, 1)
                                                   Tr.Commit()
                                                 End Using
                                                 Assert.Equal("Cannot fill multiple columns.", Drawing.MessageOf(Sub() Click(Pal, "AppPrc")))
                                               End Sub)
    Dim Cells As Table = Dwg.Open(Of Table)(TblId)
    Assert.Equal({"", "P-1", "P-3", "P-5"}, Enumerable.Range(0, 4).Select(Function(r) Cells.Cells(r, 0).TextString).ToArray)
    Assert.Equal("", Cells.Cells(1, 1).TextString)
  End Sub

  ''' <summary>ObjDatMgr: the objects picked are linked into a table per type; the record of the one picked first is shown.</summary>
  <Fact>
  Public Sub DataEditShowsPickedRecord()
    Dim Dwg As New Drawing
    InPalette(Of ObjDataEdit)("ObjDatMgr", Sub(Pal)
                                             Click(Pal, "DatNew")
                                             Click(Pal, "DatExp", Dwg.HandleList & vbLf)
                                             Dwg.Doc.Editor.SetImpliedSelection({Dwg.TextId})
                                             Assert.Equal("DBText", Member(Pal, "RecLab").Text)
                                             Dim Grd As System.Windows.Forms.DataGridView = Member(Pal, "RecGrd")
                                             Assert.Equal({"HANDLE", Dwg.TextId.Handle.ToString, "TEXT", "ABC"},
                                                          Enumerable.Range(0, 2).SelectMany(Function(r) {CStr(Grd(0, r).Value), CStr(Grd(1, r).Value)}).ToArray)
                                             ' Delete with no field row chosen yet removes nothing.
                                             Dim Cnt As Integer = Grd.RowCount
                                             Click(Pal, "RecDel")
                                             Assert.Equal(Cnt, Grd.RowCount)
                                           End Sub)
  End Sub

  ''' <summary>LyoMgrDia: the layouts are listed; Set Current makes the highlighted one current, and the list follows.</summary>
  <Fact>
  Public Sub LayoutManagerSetsCurrent()
    Dim Dwg As New Drawing
    LayoutManager.Current.CreateLayout("Sheet2")
    InPalette(Of LyoManager)("LyoMgrDia", Sub(Pal)
                                            Dim Grd As System.Windows.Forms.DataGridView = Member(Pal, "PrcGrd")
                                            Dim Row As System.Windows.Forms.DataGridViewRow = Grd.Rows.Cast(Of System.Windows.Forms.DataGridViewRow).Single(Function(r) CStr(r.Cells(2).Value) = "Sheet2")
                                            Grd.CurrentCell = Row.Cells(2)
                                            Click(Pal, "SetCur")
                                            ' The switch refills the list with the new current layout's row selected.
                                            Assert.True(Grd.Rows.Cast(Of System.Windows.Forms.DataGridViewRow).Single(Function(r) CStr(r.Cells(2).Value) = "Sheet2").Selected)
                                          End Sub)
    Assert.Equal("Sheet2", LayoutManager.Current.CurrentLayout)
  End Sub

  ''' <summary>ImgLnkBro: the drawing's image links are listed with their files; Refresh lists one added since.</summary>
  <Fact>
  Public Sub ImageBrowserListsLinks()
    Dim Dwg As New Drawing
    Dim Drw As String = ", System.Drawing, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"
    Dim Files As New List(Of String)
    For Each Nam As String In {"plan", "site"}
      Files.Add(Path.Combine(Path.GetTempPath, "zalvavio-tests-imagelink-" & Nam & Guid.NewGuid.ToString("N").Substring(0, 6) & ".png"))
      Using Bmp As IDisposable = Activator.CreateInstance(Type.GetType("System.Drawing.Bitmap" & Drw), 4, 3)
        CObj(Bmp).Save(Files.Last)
      End Using
    Next
    Dim AddLink = Sub(Fil As String)
                    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
                      SupExtBlockRec.AddImage(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), SupExtDatabase.ImageLoad(Dwg.Doc.Database, Fil), Point3d.Origin, 4, 3)
                      Tr.Commit()
                    End Using
                  End Sub
    AddLink(Files(0))
    InPalette(Of ImgBrowse)("ImageBrowse", Sub(Pal)
                                             Dim Lst As System.Windows.Forms.ListView = Member(Pal, "LnkLst")
                                             Assert.Equal(1, Lst.Items.Count)
                                             AddLink(Files(1))
                                             Click(Pal, "LnkRef")
                                             Assert.Equal(Files.OrderBy(Function(f) f).ToArray,
                                                          Lst.Items.Cast(Of System.Windows.Forms.ListViewItem).Select(Function(i) i.SubItems(2).Text).OrderBy(Function(f) f).ToArray)
                                             Assert.All(Lst.Items.Cast(Of System.Windows.Forms.ListViewItem), Sub(i) Assert.Equal("Found", i.SubItems(1).Text))
                                           End Sub)
    Files.ForEach(AddressOf File.Delete)
  End Sub

  ''' <summary>DwgHisDia: a drawing opened is listed; after it is closed, a double-click on it opens it again; once its file is gone, it says so.</summary>
  <Fact>
  Public Sub HistoryReopensClosedDrawing()
    Dim Dwg As New Drawing
    Dim FilNam As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-history-" & Guid.NewGuid.ToString("N").Substring(0, 6) & ".dwg")
    Dwg.Doc.Database.SaveAs(FilNam, DwgVersion.Current)
    InPalette(Of DwgHistory)("DwgHistory", Sub(Pal)
                                             Dim Lst As System.Windows.Forms.ListBox = Member(Pal, "HisLst")
                                             Dim Reopen = Sub()
                                                            Lst.SelectedIndex = 0
                                                            Pal.GetType.GetMethod("HisLst_DoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Pal, {Lst, EventArgs.Empty})
                                                          End Sub
                                             Application.DocumentManager.Open(FilNam, False).CloseAndDiscard()
                                             Assert.DoesNotContain(Application.DocumentManager.Cast(Of Document), Function(d) d.Name = FilNam)
                                             Reopen()
                                             Dim Doc As Document = Application.DocumentManager.MdiActiveDocument
                                             Assert.Equal(FilNam, Doc.Name)
                                             Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
                                               Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForRead)
                                               Assert.Equal("ABC", Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of DBText).Single.TextString)
                                             End Using
                                             Doc.CloseAndDiscard()
                                             File.Delete(FilNam)
                                             Assert.StartsWith("Drawing Not Found!", Drawing.MessageOf(Reopen))
                                           End Sub)
  End Sub
End Class
