Imports System.Reflection
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>Table and conversion jobs, each run as AppCommands runs it, behind the licence gate.</summary>
Public Class TblTests
  ''' <summary>The test drawing (a line, a circle, the text "ABC") with the "Standard" table style and a parts table: title, header, three rows.</summary>
  Private Class TblDrawing
    Inherits Drawing
    Public TableId As ObjectId
    Public Sub New()
      TableId = AddTable(New Point3d(50, 0, 0), 2, "Parts", "", "Name", "Qty", "Nut", "3", "Bolt", "12", "Axle", "7")
    End Sub
    Public Function AddTable(Pos As Point3d, Cols As Integer, ParamArray Texts() As String) As ObjectId
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
        Dim Tbl As New Table With {.Position = Pos}
        Tbl.SetSize(Texts.Length \ Cols, Cols)
        Dim Id As ObjectId = Ms.AppendEntity(Tbl)
        For i As Integer = 0 To Texts.Length - 1
          Tbl.Cells(i \ Cols, i Mod Cols).TextString = Texts(i)
        Next
        Tr.Commit()
        Return Id
      End Using
    End Function
    ''' <summary>The drawing's "Standard" table style (a new drawing holds it).</summary>
    Public ReadOnly Property StyleId As ObjectId
      Get
        Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
          Return CType(Tr.GetObject(Doc.Database.TableStyleDictionaryId, OpenMode.ForRead), DBDictionary).GetAt("Standard")
        End Using
      End Get
    End Property
    ''' <summary>The table's cells, "|" between cells, "/" between rows.</summary>
    Public Function Cells(Id As ObjectId) As String
      Dim Tbl As Table = Open(Of Table)(Id)
      Return String.Join("/", Enumerable.Range(0, Tbl.Rows.Count).Select(Function(r) String.Join("|",
        Enumerable.Range(0, Tbl.Columns.Count).Select(Function(c) Tbl.Cells(r, c).TextString.Trim))))
    End Function
    ''' <summary>The ids of the model space entities of a kind, in drawing order.</summary>
    Public Function All(Of T As Entity)() As List(Of ObjectId)
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Ms As BlockTableRecord = Tr.GetObject(Doc.Database.CurrentSpaceId, OpenMode.ForRead)
        Return Ms.Cast(Of ObjectId).Where(Function(i) Not i.IsErased AndAlso TypeOf Tr.GetObject(i, OpenMode.ForRead) Is T).ToList
      End Using
    End Function
  End Class

  ''' <summary>A new dialog of the plug-in by its class name (the tests reach WinForms late bound).</summary>
  Private Shared Function NewForm(Name As String) As Object
    Return Activator.CreateInstance(GetType(TblCmdUtils).Assembly.GetType("ZalvaVio." & Name))
  End Function
  ''' <summary>Calls a form's own event handler (Load, a button's Click) as the event would.</summary>
  Private Shared Sub Raise(Frm As Object, Handler As String)
    Frm.GetType.GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Frm, {Frm, EventArgs.Empty})
  End Sub
  ''' <summary>A control of a form by its field's name.</summary>
  Private Shared Function Ctl(Frm As Object, Name As String) As Object
    Dim Flg As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
    Dim Prp As PropertyInfo = Frm.GetType.GetProperty(Name, Flg)
    Return If(Prp IsNot Nothing, Prp.GetValue(Frm), Frm.GetType.GetField(Name, Flg).GetValue(Frm))
  End Function

  ''' <summary>TblModJoi: only tables are taken; the secondary table's rows go below the primary's and it is erased; tables of other column counts are left alone.</summary>
  <Fact>
  Public Sub JoinTwoAppendsRowsAndErasesSecond()
    Dim Dwg As New TblDrawing
    Dim Sec As ObjectId = Dwg.AddTable(New Point3d(50, -20, 0), 2, "Pin", "4", "", "5")
    Dim Odd As ObjectId = Dwg.AddTable(New Point3d(50, -40, 0), 1, "Odd")
    ' A line is no table: it is refused and the next pick taken.
    Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & Dwg.TableId.Handle.ToString & vbLf & Odd.Handle.ToString & vbLf, AddressOf TblCmdUtils.JoinTwo)
    Assert.Equal("Parts|/Name|Qty/Nut|3/Bolt|12/Axle|7", Dwg.Cells(Dwg.TableId))
    Assert.False(Odd.IsErased)
    Drawing.Feed(Dwg.TableId.Handle.ToString & vbLf & Sec.Handle.ToString & vbLf, AddressOf TblCmdUtils.JoinTwo)
    Assert.Equal("Parts|/Name|Qty/Nut|3/Bolt|12/Axle|7/Pin|4/|5", Dwg.Cells(Dwg.TableId))
    Assert.True(Sec.IsErased)
    ' The same table picked twice is left as it is.
    Drawing.Feed(Odd.Handle.ToString & vbLf & Odd.Handle.ToString & vbLf, AddressOf TblCmdUtils.JoinTwo)
    Assert.False(Odd.IsErased)
    Assert.Equal("Odd", Dwg.Cells(Odd))
  End Sub

  ''' <summary>TblModDec: the cells of the selected tables lose their multiline text codes.</summary>
  <Fact>
  Public Sub StripCodesLeavesPlainText()
    Dim Dwg As New TblDrawing
    Dim Cod As ObjectId = Dwg.AddTable(New Point3d(50, -20, 0), 3, "\C1;Red", "\LUnder\l", "{\fArial|b1;Elbow}")
    Drawing.Feed(Cod.Handle.ToString & " " & Dwg.LineId.Handle.ToString & vbLf, AddressOf TblCmdUtils.StripCodes)
    Assert.Equal("Red|Under|Elbow", Dwg.Cells(Cod))
  End Sub

  ''' <summary>TblSrtRow: the data rows below the header are sorted by the chosen column; cell properties go with their text.</summary>
  <Fact>
  Public Sub SortRowsSortsDataRows()
    Dim Dwg As New TblDrawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.TableId, OpenMode.ForWrite), Table).SetTextHeight(3, 0, 0.5)
      Tr.Commit()
    End Using
    Dim Frm As Object = NewForm("TblSortRows")
    Try
      Drawing.Feed(Dwg.TableId.Handle.ToString & vbLf, Sub() Raise(Frm, "TblSel_Click"))
      Ctl(Frm, "Sp1Val").SelectedIndex = 0
      Ctl(Frm, "Sp1Asc").Checked = True
      Raise(Frm, "Accept_Click")
    Finally
      Frm.Dispose()
    End Try
    Assert.Equal("Parts|/Name|Qty/Axle|7/Bolt|12/Nut|3", Dwg.Cells(Dwg.TableId))
    Assert.Equal(0.5, Dwg.Open(Of Table)(Dwg.TableId).TextHeight(3, 0))
    ' With the style's title suppressed the header is row 0 and every row below it is sorted.
    Dim NoTit As ObjectId = Dwg.AddTable(New Point3d(0, -80, 0), 2, "Name", "Qty", "Nut", "3", "Bolt", "12")
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(Dwg.StyleId, OpenMode.ForWrite), TableStyle).IsTitleSuppressed = True
      Tr.Commit()
    End Using
    Frm = NewForm("TblSortRows")
    Drawing.Feed(NoTit.Handle.ToString & vbLf, Sub() Raise(Frm, "TblSel_Click"))
    Ctl(Frm, "Sp1Val").SelectedIndex = 0
    Ctl(Frm, "Sp1Asc").Checked = True
    Raise(Frm, "Accept_Click")
    Frm.Dispose()
    Assert.Equal("Name|Qty/Bolt|12/Nut|3", Dwg.Cells(NoTit))
  End Sub

  ''' <summary>TblCnvMtx: each line of the picked multiline text becomes a row, split at spaces, under the title.</summary>
  <Fact>
  Public Sub ConvMtextMakesTable()
    Dim Dwg As New TblDrawing
    Dim MtxId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      MtxId = Ms.AppendEntity(New MText With {.Location = New Point3d(0, 20, 0), .Contents = "Stock\PBolt 12\PNut 3"})
      Tr.Commit()
    End Using
    Dim Frm As Object = NewForm("TblConvMtext")
    Try
      ' Shown, as OK makes the window see-through while it works.
      Frm.Show()
      Ctl(Frm, "TitFst").Checked = False
      Drawing.Feed(MtxId.Handle.ToString & vbLf, Sub() Raise(Frm, "ObjSel_Click"))
      Ctl(Frm, "SplChr").Text = "(Space)"
      Drawing.Feed("0,-30" & vbLf, Sub() Raise(Frm, "Accept_Click"))
    Finally
      Frm.Dispose()
    End Try
    Dim NewTbl As ObjectId = Dwg.All(Of Table).Last
    Assert.Equal("Table Title|/Stock|/Bolt|12/Nut|3", Dwg.Cells(NewTbl))
    Assert.Equal(New Point3d(0, -30, 0), Dwg.Open(Of Table)(NewTbl).Position)
    ' Title first: the first paragraph, as plain text, is the title and the others are the rows.
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      CType(Tr.GetObject(MtxId, OpenMode.ForWrite), MText).Contents = "{\fArial|b1;Stock}\PBolt 12\PNut 3"
      Tr.Commit()
    End Using
    Frm = NewForm("TblConvMtext")
    Frm.Show()
    Ctl(Frm, "TitFst").Checked = True
    Drawing.Feed(MtxId.Handle.ToString & vbLf, Sub() Raise(Frm, "ObjSel_Click"))
    Ctl(Frm, "SplChr").Text = "(Space)"
    Drawing.Feed("0,-60" & vbLf, Sub() Raise(Frm, "Accept_Click"))
    Frm.Dispose()
    Assert.Equal("Stock|/Bolt|12/Nut|3", Dwg.Cells(Dwg.All(Of Table).Last))
  End Sub

  ''' <summary>TblMakNew: the grid typed in the dialog, a column added, saved as CSV and loaded again into a new 3 by 3 grid (Save As, Load File), goes to the drawing under its title (the grid shows no headers).</summary>
  <Fact>
  Public Sub CreateNewSendsGridToTable()
    Dim Dwg As New TblDrawing
    Dim Frm As Object = NewForm("TblCreateNew")
    Dim CsvFil As String = Path.Combine(FilDir, "grid.csv")
    File.Delete(CsvFil)
    Try
      Raise(Frm, "MainForm_Load")
      Dim Grd As Object = Ctl(Frm, "PrcGrd")
      Grd.Item(0, 0).Value = "A1" : Grd.Item(1, 0).Value = "1,000" : Grd.Item(2, 2).Value = "C3"
      Raise(Frm, "ColAdd_Click") : Grd.Item(3, 0).Value = "D1"
      Drawing.AnswerFiles({CsvFil}, Sub() Raise(Frm, "FilSav_Click"))
      Raise(Frm, "TblNew_Click")
      Grd.Item(0, 0).Value = "" : Grd.Item(1, 1).Value = "B2"
      Drawing.AnswerFiles({CsvFil}, Sub() Raise(Frm, "FilLod_Click"))
      Ctl(Frm, "TblTit").Text = "New"
      Drawing.Feed("0,-30" & vbLf, Sub() Raise(Frm, "TblMak_Click"))
      Assert.Equal("New|||/A1|1,000||D1/|||/||C3|", Dwg.Cells(Dwg.All(Of Table).Last))
    Finally
      Frm.Dispose()
    End Try
  End Sub

  ''' <summary>TblMakCal: February 2026 (a Sunday first) makes a title, the day names and four week rows.</summary>
  <Fact>
  Public Sub CalendarMakesMonthTable()
    Dim Dwg As New TblDrawing
    Dim Frm As Object = NewForm("TblCalendar")
    Try
      Raise(Frm, "MainForm_Load")
      Ctl(Frm, "WekMon").Checked = False
      Ctl(Frm, "CalYea").Value = 2026
      Ctl(Frm, "CalMon").SelectedIndex = 1
      Drawing.Feed("0,-30" & vbLf, Sub() Raise(Frm, "Accept_Click"))
    Finally
      Frm.Dispose()
    End Try
    Dim Tbl As Table = Dwg.Open(Of Table)(Dwg.All(Of Table).Last)
    Assert.Equal(6, Tbl.Rows.Count)
    Assert.StartsWith(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.MonthNames(1), Tbl.Cells(0, 0).TextString)
    Assert.Equal("1", Tbl.Cells(2, 0).TextString)
    Assert.Equal("28", Tbl.Cells(5, 6).TextString)
  End Sub

  ''' <summary>Picks the item of GenSelectCls's list and closes it with OK.</summary>
  Private Shared Function PickItem(Item As String) As Action(Of Object)
    Return Sub(Frm)
             Ctl(Frm, "LstBox").SelectedItem = Item
             Frm.DialogResult = System.Windows.Forms.DialogResult.OK
           End Sub
  End Function

  ''' <summary>TblStyScl: the chosen style's text heights and margins are scaled; a factor of 1 says there is nothing to do.</summary>
  <Fact>
  Public Sub StyleScaleScalesHeightsAndMargins()
    Dim Dwg As New TblDrawing
    Drawing.WithDialog(Sub() Drawing.Feed("2" & vbLf, AddressOf TblCmdUtils.StyleScale), PickItem("Standard"), "GenSelectCls")
    Dim Sty As TableStyle = Dwg.Open(Of Entity)(Dwg.TableId).Database.TransactionManager.StartTransaction.GetObject(Dwg.StyleId, OpenMode.ForRead)
    Assert.Equal(0.36, Sty.TextHeight(RowType.HeaderRow), 6)
    Assert.Equal(0.5, Sty.TextHeight(RowType.TitleRow), 6)
    Assert.Equal(0.12, Sty.HorizontalCellMargin, 6)
    Dim Out As String = ""
    Drawing.WithDialog(Sub() Out = Drawing.Feed("1" & vbLf, AddressOf TblCmdUtils.StyleScale), PickItem("Standard"), "GenSelectCls")
    Assert.Contains("DS> Scale factor 1.0, nothing to do !!!", Out)
  End Sub

  ''' <summary>A new entity of the drawing's model space.</summary>
  Private Shared Function Add(Dwg As Drawing, Ent As Entity) As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Id As ObjectId = Ms.AppendEntity(Ent)
      Tr.Commit()
      Return Id
    End Using
  End Function

  ''' <summary>CnvTxtMtx: each selected text becomes a multiline text of its words, place and height; the line is not taken.</summary>
  <Fact>
  Public Sub TextToMtextSingleReplacesText()
    Dim Dwg As New TblDrawing
    Drawing.Feed(Dwg.HandleList & vbLf, AddressOf Conversions.TextToMtextSingle)
    Assert.True(Dwg.TextId.IsErased)
    Assert.False(Dwg.LineId.IsErased)
    Dim Mtx As MText = Dwg.Open(Of MText)(Dwg.All(Of MText).Single)
    Assert.Equal("ABC", Mtx.Contents)
    Assert.Equal(New Point3d(20, 0, 0), Mtx.Location)
    Assert.Equal(1.0, Mtx.TextHeight)
  End Sub

  ''' <summary>CnvTxtDef: the text becomes an attribute definition with the tag given; a line picked is refused, an empty tag changes nothing.</summary>
  <Fact>
  Public Sub TextToAttDefMakesDefinition()
    Dim Dwg As New TblDrawing
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & Dwg.TextId.Handle.ToString & vbLf & vbLf, AddressOf Conversions.TextToAttDef)
    Assert.Contains("Select only TEXT objects !!!", Out)
    Assert.False(Dwg.TextId.IsErased)
    Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf & "PART" & vbLf, AddressOf Conversions.TextToAttDef)
    Dim Att As AttributeDefinition = Dwg.Open(Of AttributeDefinition)(Dwg.All(Of AttributeDefinition).Single)
    Assert.Equal("PART", Att.Tag)
    Assert.Equal(New Point3d(20, 0, 0), Att.Position)
    Assert.True(Dwg.TextId.IsErased)
  End Sub

  ''' <summary>CnvTxtLea: the text becomes the text of a multileader whose arrow is at the point given.</summary>
  <Fact>
  Public Sub TextToLeaderMakesMleader()
    Dim Dwg As New TblDrawing
    Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf & "10,10" & vbLf, AddressOf Conversions.TextToLeader)
    Dim Mld As MLeader = Dwg.Open(Of MLeader)(Dwg.All(Of MLeader).Single)
    Assert.Equal("ABC", Mld.MText.Contents)
    Assert.Equal(New Point3d(10, 10, 0), Mld.GetVertex(0, 0))
    Assert.True(Dwg.TextId.IsErased)
  End Sub

  ''' <summary>CnvSolPln, CnvSolFac: a 2D solid becomes a closed polyline (corners 0, 1, 3, 2) or a 3D face.</summary>
  <Fact>
  Public Sub SolidToOtherMakesOutlineOrFace()
    Dim Dwg As New TblDrawing
    Dim Sol As New Solid
    Sol.SetPointAt(0, New Point3d(0, 0, 0)) : Sol.SetPointAt(1, New Point3d(4, 0, 0)) : Sol.SetPointAt(2, New Point3d(0, 3, 0)) : Sol.SetPointAt(3, New Point3d(4, 3, 0))
    Dim SolId As ObjectId = Add(Dwg, Sol)
    Drawing.Feed(SolId.Handle.ToString & " " & Dwg.LineId.Handle.ToString & vbLf, Sub() Conversions.SolidToOther(1))
    Dim Pln As Polyline = Dwg.Open(Of Polyline)(Dwg.All(Of Polyline).Single)
    Assert.True(Pln.Closed)
    Assert.Equal(New Point2d(4, 3), Pln.GetPoint2dAt(2))
    Assert.Equal(12.0, Pln.Area, 6)
    Assert.True(SolId.IsErased)
    Dim Sol2 As New Solid
    Sol2.SetPointAt(3, New Point3d(1, 1, 0))
    Dim Sol2Id As ObjectId = Add(Dwg, Sol2)
    Drawing.Feed(Sol2Id.Handle.ToString & vbLf, Sub() Conversions.SolidToOther(2))
    Assert.Equal(New Point3d(1, 1, 0), Dwg.Open(Of Face)(Dwg.All(Of Face).Single).GetVertexAt(2))
  End Sub

  ''' <summary>CnvRegPln: a region becomes its outline as a closed polyline in model space.</summary>
  <Fact>
  Public Sub RegionToPolyMakesOutline()
    Dim Dwg As New TblDrawing
    Dim Box As New Polyline
    For Each P As Point2d In {New Point2d(0, 0), New Point2d(5, 0), New Point2d(5, 2), New Point2d(0, 2)}
      Box.AddVertexAt(Box.NumberOfVertices, P, 0, 0, 0)
    Next
    Box.Closed = True
    Dim RegCol As DBObjectCollection = Region.CreateFromCurves(New DBObjectCollection From {Box})
    Dim RegId As ObjectId = Add(Dwg, RegCol(0))
    Drawing.Feed(RegId.Handle.ToString & vbLf, AddressOf Conversions.RegionToPoly)
    Dim Pln As Polyline = Dwg.Open(Of Polyline)(Dwg.All(Of Polyline).Single)
    Assert.True(Pln.Closed)
    Assert.Equal(4, Pln.NumberOfVertices)
    Assert.Equal(10.0, Pln.Area, 6)
    Assert.True(RegId.IsErased)
  End Sub

  ''' <summary>CnvLinLea: the line becomes an arrowed leader along its points, with the text given, under the line's own id.</summary>
  <Fact>
  Public Sub LinearToLeaderKeepsId()
    Dim Dwg As New TblDrawing
    Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & "Hi" & vbLf, AddressOf Conversions.LinearToLeader)
    Dim Ldr As Leader = Dwg.Open(Of Leader)(Dwg.LineId)
    Assert.Equal(New Point3d(10, 0, 5), Ldr.LastVertex)
    Dim Mtx As MText = Dwg.Open(Of MText)(Ldr.Annotation)
    Assert.Equal("Hi", Mtx.Contents)
    Assert.Equal(AttachmentPoint.MiddleLeft, Mtx.Attachment)
    ' The text sits beside the end, away from the line: right of it here, left of it for a line that runs left.
    Assert.True(Mtx.Location.IsEqualTo(New Point3d(10 + Mtx.TextHeight / 2, 0, 5)))
    Dim LftId As ObjectId = Add(Dwg, New Line(New Point3d(10, 20, 0), New Point3d(0, 20, 0)))
    Drawing.Feed(LftId.Handle.ToString & vbLf & "Lo" & vbLf, AddressOf Conversions.LinearToLeader)
    Mtx = Dwg.Open(Of MText)(Dwg.Open(Of Leader)(LftId).Annotation)
    Assert.Equal(AttachmentPoint.MiddleRight, Mtx.Attachment)
    Assert.True(Mtx.Location.IsEqualTo(New Point3d(-Mtx.TextHeight / 2, 20, 0)))
  End Sub

  ''' <summary>CnvLeaMle: a leader with its text becomes a multileader; both are erased.</summary>
  <Fact>
  Public Sub LeaderToMleaderTakesAnnotation()
    Dim Dwg As New TblDrawing
    Dim MtxId As ObjectId = Add(Dwg, New MText With {.Location = New Point3d(10, 5, 0), .TextHeight = 1, .Contents = "Note"})
    Dim Ldr As New Leader
    Ldr.AppendVertex(New Point3d(0, 0, 0)) : Ldr.AppendVertex(New Point3d(9, 5, 0))
    Ldr.Annotation = MtxId
    Dim LdrId As ObjectId = Add(Dwg, Ldr)
    Drawing.Feed(LdrId.Handle.ToString & vbLf, AddressOf Conversions.LeaderToMleader)
    Dim Mld As MLeader = Dwg.Open(Of MLeader)(Dwg.All(Of MLeader).Single)
    Assert.Equal("Note", Mld.MText.Contents)
    Assert.Equal(New Point3d(0, 0, 0), Mld.GetVertex(0, 0))
    Assert.True(LdrId.IsErased)
    Assert.True(MtxId.IsErased)
  End Sub

  ''' <summary>CnvTxtMmu: texts near each other become one multiline text, a line break between them; a text far off stays its own.</summary>
  <Fact>
  Public Sub TextToMtextMultiJoinsClusters()
    Dim Dwg As New TblDrawing
    Dim Near As ObjectId = Add(Dwg, New DBText With {.Position = New Point3d(20, -1.5, 0), .Height = 1, .TextString = "DEF"})
    Dim Far As ObjectId = Add(Dwg, New DBText With {.Position = New Point3d(20, -30, 0), .Height = 1, .TextString = "XYZ"})
    Drawing.Feed(Dwg.TextId.Handle.ToString & " " & Near.Handle.ToString & " " & Far.Handle.ToString & vbLf & "Yes" & vbLf, AddressOf Conversions.TextToMtextMulti)
    Dim Txts As List(Of String) = Dwg.All(Of MText).Select(Function(i) Dwg.Open(Of MText)(i).Contents).ToList
    Assert.Equal({"ABC\PDEF", "XYZ"}, Txts)
    Assert.True(Near.IsErased)
  End Sub

  ''' <summary>A block "TAG" with the attributes NAME and QTY.</summary>
  Private Shared Function AddTagBlock(Dwg As Drawing) As ObjectId
    Dim BlkId As ObjectId = SupExtDatabase.BlockAdd(Dwg.Doc.Database, "TAG")
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Blk As BlockTableRecord = Tr.GetObject(BlkId, OpenMode.ForWrite)
      Blk.AppendEntity(New AttributeDefinition With {.Tag = "NAME", .Prompt = "Name", .Height = 1})
      Blk.AppendEntity(New AttributeDefinition With {.Tag = "QTY", .Prompt = "Qty", .Height = 1, .Position = New Point3d(0, -2, 0)})
      Tr.Commit()
    End Using
    Return BlkId
  End Function

  ''' <summary>TblCnvAtt: the attributes of the chosen block's inserts become table rows, top insert first, under the tags.</summary>
  <Fact>
  Public Sub ConvBlockTabulatesAttributes()
    Dim Dwg As New TblDrawing
    Dim BlkId As ObjectId = AddTagBlock(Dwg)
    Dim Ins As New List(Of String)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Blk As BlockTableRecord = Tr.GetObject(BlkId, OpenMode.ForRead)
      Ins.Add(SupExtBlockRec.AddInsert(Ms, Blk, New Point3d(0, 0, 0), 1, 0, New Dictionary(Of String, String) From {{"NAME", "Nut"}, {"QTY", "3"}}).Handle.ToString)
      Ins.Add(SupExtBlockRec.AddInsert(Ms, Blk, New Point3d(0, 9, 0), 1, 0, New Dictionary(Of String, String) From {{"NAME", "Bolt"}, {"QTY", "12"}}).Handle.ToString)
      Tr.Commit()
    End Using
    Dim Frm As Object = NewForm("TblConvBlock")
    Try
      Raise(Frm, "MainForm_Load")
      Ctl(Frm, "BlkFlt").SelectedItem = "TAG"
      Ctl(Frm, "SrtSet").Checked = True
      Ctl(Frm, "TopHdr").Checked = True
      Drawing.Feed(String.Join(" ", Ins) & " " & Dwg.LineId.Handle.ToString & vbLf, Sub() Raise(Frm, "BlkSel_Click"))
      Assert.Equal("(2) Inserts Selected", Ctl(Frm, "BlkRes").Text)
      Drawing.Feed("0,-30" & vbLf, Sub() Raise(Frm, "Accept_Click"))
    Finally
      Frm.Dispose()
    End Try
    Assert.Equal("TAG Table|/NAME|QTY/Bolt|12/Nut|3", Dwg.Cells(Dwg.All(Of Table).Last))
  End Sub

  ''' <summary>CnvTxtAmu: each cluster of texts becomes an insert of the chosen block, its texts filling the attributes in order.</summary>
  <Fact>
  Public Sub TextToAttMultiInsertsBlocks()
    Dim Dwg As New TblDrawing
    AddTagBlock(Dwg)
    Dim Qty As ObjectId = Add(Dwg, New DBText With {.Position = New Point3d(20, -1.5, 0), .Height = 1, .TextString = "5"})
    Drawing.WithDialog(Sub() Drawing.Feed(vbLf & Dwg.TextId.Handle.ToString & " " & Qty.Handle.ToString & vbLf, AddressOf Conversions.TextToAttMulti), PickItem("TAG"), "GenSelectCls")
    Dim Ref As BlockReference = Dwg.Open(Of BlockReference)(Dwg.All(Of BlockReference).Except(Dwg.All(Of Table)).Single)
    Dim Atts As Dictionary(Of String, String)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Atts = SupExtBlockRef.GetAttributes(Tr.GetObject(Ref.ObjectId, OpenMode.ForRead))
    End Using
    Assert.Equal("ABC", Atts("NAME"))
    Assert.Equal("5", Atts("QTY"))
    Assert.True(Dwg.TextId.IsErased AndAlso Qty.IsErased)
  End Sub

  ''' <summary>TblCnvTxt: a rectangular array of texts becomes a table under its title, a row per line of texts, left-aligned texts of different lengths in one column.</summary>
  <Fact>
  Public Sub ConvTextTabulatesArray()
    Dim Dwg As New TblDrawing
    Dim Ids As New List(Of String)
    For Each T As Tuple(Of Double, Double, String) In {Tuple.Create(0.0, 40.0, "N"), Tuple.Create(10.0, 40.0, "B"), Tuple.Create(0.0, 37.0, "Bolt"), Tuple.Create(10.0, 37.0, "D")}
      Ids.Add(Add(Dwg, New DBText With {.Position = New Point3d(T.Item1, T.Item2, 0), .Height = 1, .TextString = T.Item3}).Handle.ToString)
    Next
    Dim Frm As Object = NewForm("TblConvText")
    Try
      Raise(Frm, "MainForm_Load")
      Ctl(Frm, "MthFre").Checked = True
      Drawing.Feed(String.Join(" ", Ids) & vbLf, Sub() Raise(Frm, "ObjSel_Click"))
      Ctl(Frm, "TblTit").Text = "Grid"
      Drawing.Feed("0,-30" & vbLf, Sub() Raise(Frm, "Accept_Click"))
    Finally
      Frm.Dispose()
    End Try
    Assert.Equal("Grid|/N|B/Bolt|D", Dwg.Cells(Dwg.All(Of Table).Last))
  End Sub

  ''' <summary>TblSubSel: the palette's chosen process (upper case) changes only the sub-selected cells of the preselected table; Format Units converts the cells that hold a distance and a cell of other text keeps it.</summary>
  <Fact>
  Public Sub SubSelectionChangesSelectedCells()
    Dim Dwg As New TblDrawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Tbl As Table = Tr.GetObject(Dwg.TableId, OpenMode.ForWrite)
      Tbl.SubSelection = CellRange.Create(Tbl, 2, 0, 3, 0)
      Tr.Commit()
    End Using
    Dwg.Doc.Editor.SetImpliedSelection({Dwg.TableId})
    Dim Pal As Object = NewForm("TblSubSelection")
    Try
      Raise(Pal, "MainForm_Load")
      Ctl(Pal, "CmdLst").SelectedIndex = 1
      Ctl(Pal, "CasUpp").Checked = True
      Raise(Pal, "AppPrc_Click")
      Assert.Equal("Processing (2) Rows & (1) Columns", Ctl(Pal, "StaLab").Text)
    Finally
      Pal.Dispose()
    End Try
    Assert.Equal("Parts|/Name|Qty/NUT|3/BOLT|12/Axle|7", Dwg.Cells(Dwg.TableId))
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Tbl As Table = Tr.GetObject(Dwg.TableId, OpenMode.ForWrite)
      Tbl.SubSelection = CellRange.Create(Tbl, 1, 1, 3, 1)
      Tr.Commit()
    End Using
    Pal = NewForm("TblSubSelection")
    Raise(Pal, "MainForm_Load")
    Ctl(Pal, "CmdLst").SelectedIndex = 6
    Ctl(Pal, "Uni004").Checked = True
    Ctl(Pal, "UniPrc").Text = "2"
    Raise(Pal, "AppPrc_Click")
    Pal.Dispose()
    Assert.Equal("Parts|/Name|Qty/NUT|3.00/BOLT|12.00/Axle|7", Dwg.Cells(Dwg.TableId))
    ' Auto-fit with a maximum width of 99 fits the column to its text.
    Pal = NewForm("TblSubSelection")
    Raise(Pal, "MainForm_Load")
    Ctl(Pal, "CmdLst").SelectedIndex = 0
    Ctl(Pal, "FitCol").Checked = True
    Ctl(Pal, "FitMax").Value = 99
    Raise(Pal, "AppPrc_Click")
    Pal.Dispose()
    Assert.InRange(Dwg.Open(Of Table)(Dwg.TableId).Columns(1).Width, 0.1, 98)
    ' Two points picked 150 apart set the maximum width to the control's top of 100.
    Pal = NewForm("TblSubSelection")
    Drawing.Feed("0,0" & vbLf & "150,0" & vbLf, Sub() Raise(Pal, "FitPik_Click"))
    Assert.Equal(100D, Ctl(Pal, "FitMax").Value)
    Pal.Dispose()
  End Sub

  Private Shared ReadOnly Clp As Type = Type.GetType("System.Windows.Forms.Clipboard, System.Windows.Forms, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089")

  ''' <summary>TblImpClp: tab separated text on the clipboard becomes a table; an empty clipboard gives the no-data message.</summary>
  <Fact>
  Public Sub ImportClipboardMakesTable()
    Dim Dwg As New TblDrawing
    Clp.GetMethod("SetText", {GetType(String)}).Invoke(Nothing, {"A" & vbTab & "B" & vbCrLf & "C" & vbTab & "D"})
    Dim Out As String = Drawing.Feed("0,-30" & vbLf, Sub() TblCmdUtils.ImportFrom(TblCmdUtils.TblPrcFmt.Clip))
    Assert.Contains("DS> Table Contains (2) Rows x (2) Columns:", Out)
    Assert.Equal("A|B/C|D", Dwg.Cells(Dwg.All(Of Table).Last))
    Clp.GetMethod("Clear").Invoke(Nothing, Nothing)
    Out = Drawing.Feed("", Sub() TblCmdUtils.ImportFrom(TblCmdUtils.TblPrcFmt.Clip))
    Assert.Contains("*** No Table Data Acquired ***", Out)
  End Sub

  ''' <summary>The folder of the test files: the file dialogs open there, so they read no other files.</summary>
  Private Shared ReadOnly FilDir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "zalvavio-tests-tables")).FullName
  ''' <summary>TblExpFil: the picked table's cells are written to the file chosen (comma separated).</summary>
  <Fact>
  Public Sub ExportFileWritesCells()
    Dim Dwg As New TblDrawing
    Dim FilNam As String = Path.Combine(FilDir, "export.csv")
    File.Delete(FilNam)
    Drawing.AnswerFiles({FilNam}, Sub() Drawing.Feed(Dwg.TableId.Handle.ToString & vbLf, Sub() TblCmdUtils.ExportTo(TblCmdUtils.TblPrcFmt.File)))
    Dim Txt As String = File.ReadAllText(FilNam)
    File.Delete(FilNam)
    Assert.Contains("Bolt,12", Txt)
    Assert.Contains("Axle,7", Txt)
  End Sub

  ''' <summary>TblImpFil: every line of a comma separated file becomes a row of a table; a file of a kind it does not read gives the no-data message.</summary>
  <Fact>
  Public Sub ImportFileMakesTable()
    Dim Dwg As New TblDrawing
    Dim FilNam As String = Path.Combine(FilDir, "import.csv")
    File.WriteAllText(FilNam, "Name,Qty" & vbCrLf & "Bolt,12" & vbCrLf & "Nut,3" & vbCrLf)
    Dim Out As String = ""
    Drawing.AnswerFiles({FilNam}, Sub() Out = Drawing.Feed("0,-30" & vbLf, Sub() TblCmdUtils.ImportFrom(TblCmdUtils.TblPrcFmt.File)))
    Assert.Equal("Name|Qty/Bolt|12/Nut|3", Dwg.Cells(Dwg.All(Of Table).Last))
    File.Move(FilNam, Path.ChangeExtension(FilNam, ".txt"))
    Drawing.AnswerFiles({Path.ChangeExtension(FilNam, ".txt")}, Sub() Out = Drawing.Feed("", Sub() TblCmdUtils.ImportFrom(TblCmdUtils.TblPrcFmt.File)))
    File.Delete(Path.ChangeExtension(FilNam, ".txt"))
    Assert.Contains("*** No Table Data Acquired ***", Out)
  End Sub

  ''' <summary>TblInsImg: the image chosen goes, in a block of its own, into the table cell under the point picked.</summary>
  <Fact>
  Public Sub InsertImageFillsCell()
    Dim Dwg As New TblDrawing
    Dim FilNam As String = Path.Combine(FilDir, "logo.png")
    Dim Bmp As Object = Activator.CreateInstance(Type.GetType("System.Drawing.Bitmap, System.Drawing, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"), 4, 4)
    Bmp.Save(FilNam)
    Bmp.Dispose()
    Dim Out As String = ""
    Drawing.AnswerFiles({FilNam}, Sub() Out = Drawing.Feed(Dwg.TableId.Handle.ToString & vbLf & "51.5,-3.5" & vbLf, AddressOf TblCmdUtils.InsertImage))
    File.Delete(FilNam)
    Assert.Contains("DS> Inserting At Row: 3, Column: 1", Out)
    Dim BlkId As ObjectId = Dwg.Open(Of Table)(Dwg.TableId).BlockTableRecordId(3, 1)
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Blk As BlockTableRecord = Tr.GetObject(BlkId, OpenMode.ForRead)
      Assert.IsType(Of RasterImage)(Tr.GetObject(Blk.Cast(Of ObjectId).Single, OpenMode.ForRead))
    End Using
  End Sub

  ''' <summary>The multileader's landing sits a dogleg and gap beside the text, on the side of the arrow: left of the box for an arrow on the left, right of it for one on the right.</summary>
  <Theory>
  <InlineData(0.0, 19.55)>
  <InlineData(40.0, 23.45)>
  Public Sub TextToLeaderLandsOnArrowSide(ArrowX As Double, LandX As Double)
    Dim Dwg As New TblDrawing
    Drawing.Feed(Dwg.TextId.Handle.ToString & vbLf & ArrowX.ToString(Globalization.CultureInfo.InvariantCulture) & ",10" & vbLf, AddressOf Conversions.TextToLeader)
    Dim Lnd As Point3d = Dwg.Open(Of MLeader)(Dwg.All(Of MLeader).Single).GetVertex(0, 1)
    Assert.Equal(LandX, Lnd.X, 6)
    Assert.Equal(0.5, Lnd.Y, 6)
  End Sub

  ''' <summary>TblImpXls: every used row of the first sheet of the workbook chosen becomes a row of a table.</summary>
  <Fact>
  Public Sub ImportExcelMakesTable()
    Dim Dwg As New TblDrawing
    Dim FilNam As String = Path.Combine(FilDir, "import.xlsx")
    Using Wbk As New ClosedXML.Excel.XLWorkbook
      Dim Sht = Wbk.Worksheets.Add("Parts")
      Sht.Cell(1, 1).Value = "Name" : Sht.Cell(1, 2).Value = "Qty"
      Sht.Cell(2, 1).Value = "Bolt" : Sht.Cell(2, 2).Value = "12"
      Wbk.SaveAs(FilNam)
    End Using
    Drawing.AnswerFiles({FilNam}, Sub() Drawing.Feed("0,-30" & vbLf, Sub() TblCmdUtils.ImportFrom(TblCmdUtils.TblPrcFmt.Excel)))
    File.Delete(FilNam)
    Assert.Equal("Name|Qty/Bolt|12", Dwg.Cells(Dwg.All(Of Table).Last))
  End Sub
End Class
