Imports System.Reflection
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>Table and conversion jobs (issue 7), each run as AppCommands runs it, behind the licence gate.</summary>
Public Class TblTests
  ''' <summary>The test drawing (a line, a circle, the text "ABC") with the "Standard" table style and a parts table: title, header, three rows.</summary>
  Private Class TblDrawing
    Inherits Drawing
    Public TableId, StyleId As ObjectId
    Public Sub New()
      Using Tr As Transaction = Doc.Database.TransactionManager.StartTransaction
        Dim Nod As DBDictionary = Tr.GetObject(Doc.Database.NamedObjectsDictionaryId, OpenMode.ForWrite)
        Dim StyDic As New DBDictionary
        Nod.SetAt("ACAD_TABLESTYLE", StyDic)
        StyleId = StyDic.SetAt("Standard", New TableStyle)
        Tr.Commit()
      End Using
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
  Private Shared Function Ctl(Frm As Object, Name As String) As Object
    Return Frm.Controls.Find(Name, True)(0)
  End Function

  ''' <summary>TblModJoi: the secondary table's rows go below the primary's and it is erased; tables of other column counts are left alone.</summary>
  <Fact>
  Public Sub JoinTwoAppendsRowsAndErasesSecond()
    Dim Dwg As New TblDrawing
    Dim Sec As ObjectId = Dwg.AddTable(New Point3d(50, -20, 0), 2, "Pin", "4", "", "5")
    Dim Odd As ObjectId = Dwg.AddTable(New Point3d(50, -40, 0), 1, "Odd")
    Drawing.Feed(Dwg.TableId.Handle.ToString & vbLf & Odd.Handle.ToString & vbLf, AddressOf TblCmdUtils.JoinTwo)
    Assert.Equal("Parts|/Name|Qty/Nut|3/Bolt|12/Axle|7", Dwg.Cells(Dwg.TableId))
    Assert.False(Odd.IsErased)
    Drawing.Feed(Dwg.TableId.Handle.ToString & vbLf & Sec.Handle.ToString & vbLf, AddressOf TblCmdUtils.JoinTwo)
    Assert.Equal("Parts|/Name|Qty/Nut|3/Bolt|12/Axle|7/Pin|4/|5", Dwg.Cells(Dwg.TableId))
    Assert.True(Sec.IsErased)
  End Sub

  ''' <summary>TblModDec: the cells of the selected tables lose their multiline text codes.</summary>
  <Fact>
  Public Sub StripCodesLeavesPlainText()
    Dim Dwg As New TblDrawing
    Dim Cod As ObjectId = Dwg.AddTable(New Point3d(50, -20, 0), 2, "\C1;Red", "\LUnder\l")
    Drawing.Feed(Cod.Handle.ToString & " " & Dwg.LineId.Handle.ToString & vbLf, AddressOf TblCmdUtils.StripCodes)
    Assert.Equal("Red|Under", Dwg.Cells(Cod))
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
  End Sub

  ''' <summary>TblMakNew: the grid typed in the dialog goes to the drawing under its title (the grid shows no headers).</summary>
  <Fact>
  Public Sub CreateNewSendsGridToTable()
    Dim Dwg As New TblDrawing
    Dim Frm As Object = NewForm("TblCreateNew")
    Try
      Raise(Frm, "MainForm_Load")
      Dim Grd As Object = Ctl(Frm, "PrcGrd")
      Grd.Item(0, 0).Value = "A1" : Grd.Item(2, 2).Value = "C3"
      Ctl(Frm, "TblTit").Text = "New"
      Drawing.Feed("0,-30" & vbLf, Sub() Raise(Frm, "TblMak_Click"))
      Assert.Equal("New||/A1||/||/||C3", Dwg.Cells(Dwg.All(Of Table).Last))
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
End Class
