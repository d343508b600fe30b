Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports ZalvaVio

''' <summary>Jobs of several areas (fields, path vertex tags, table export, drawing sets and lock files, point import, SVG export), each run as AppCommands runs it, behind the licence gate.</summary>
Public Class MiscJobTests

  ''' <summary>AnnFldDel: the fields of the picked text, multiline text and table cell become their values as plain text; a multiple insert picked first is taken as an insert.</summary>
  <Fact>
  Public Sub StripAllMakesFieldsPlainText()
    Dim Dwg As New Drawing
    Dim MtId, TblId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite)
      Dim Mt As New MText With {.Location = New Point3d(0, 30, 0), .TextHeight = 1}
      MtId = Ms.AppendEntity(Mt)
      Tr.AddNewlyCreatedDBObject(Mt, True)
      Mt.SetField(New Field("%<\AcObjProp Object(%<\_ObjId " & SupGenObjectId.AsString(Dwg.CircleId) & ">%).Radius>%"))
      CType(Tr.GetObject(Dwg.TextId, OpenMode.ForWrite), DBText).TextString = "%<\AcExpr 2*3>%"
      Dim Tbl As New Table With {.Position = New Point3d(0, 50, 0)}
      Tbl.SetSize(1, 2) : Tbl.SetColumnWidth(5) : Tbl.SetRowHeight(2)
      TblId = Ms.AppendEntity(Tbl)
      Tr.AddNewlyCreatedDBObject(Tbl, True)
      Tbl.Cells(0, 0).TextString = "%<\AcExpr 1+2>%" : Tbl.Cells(0, 1).TextString = "B1"
      Tr.Commit()
    End Using
    Drawing.Feed(Dwg.HandleList & " " & MtId.Handle.ToString & " " & TblId.Handle.ToString & vbLf, AddressOf FldCmdUtils.StripAll)
    Assert.Equal("6", Dwg.Open(Of DBText)(Dwg.TextId).TextString)
    Assert.False(Dwg.Open(Of DBText)(Dwg.TextId).HasFields)
    Assert.Equal("2", Dwg.Open(Of MText)(MtId).Contents)
    Assert.False(Dwg.Open(Of MText)(MtId).HasFields)
    Dim T As Table = Dwg.Open(Of Table)(TblId)
    Assert.Equal("3", T.Cells(0, 0).TextString)
    Assert.Equal(ObjectId.Null, T.Cells(0, 0).FieldId)
    Dim MiId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Blk As New BlockTableRecord With {.Name = "B"}
      CType(Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForWrite), BlockTable).Add(Blk)
      MiId = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(New MInsertBlock(Point3d.Origin, Blk.ObjectId, 2, 2, 5, 5))
      CType(Tr.GetObject(Dwg.TextId, OpenMode.ForWrite), DBText).TextString = "%<\AcExpr 2*3>%"
      Tr.Commit()
    End Using
    Drawing.Feed(MiId.Handle.ToString & " " & Dwg.TextId.Handle.ToString & vbLf, AddressOf FldCmdUtils.StripAll)
    Assert.Equal("6", Dwg.Open(Of DBText)(Dwg.TextId).TextString)
  End Sub

  ''' <summary>PthVtxTag: each vertex of the picked line gets an elevation tag; the end's tag picked takes a new elevation, which the line takes; on exit the tags go.</summary>
  <Fact>
  Public Sub TagEditSetsTheTaggedElevation()
    Dim Dwg As New Drawing
    Dim Seed As Long = Dwg.Doc.Database.Handseed.Value
    ' The tool's app name takes the next handle, then a tag for each vertex: the line's end is the second.
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.CircleId.Handle.ToString & vbLf & (Seed + 2).ToString("X") & vbLf & "7" & vbLf & "eXit" & vbLf, AddressOf PathCmdUtils.TagEdit)
    Dim Ln As Line = Dwg.Open(Of Line)(Dwg.LineId)
    Assert.Equal(New Point3d(10, 0, 7), Ln.EndPoint)
    Assert.Equal(New Point3d(0, 0, 0), Ln.StartPoint)
    ' An MText that is no tag is refused and the command goes on; on exit the tags go, the MText stays.
    Dim MtxId As ObjectId = Drawing.Add(Dwg, New MText With {.Contents = "NOTE"})
    Assert.Contains("DS> Selected Object Was Not a Tag !!!", Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & MtxId.Handle.ToString & vbLf & "eXit" & vbLf, AddressOf PathCmdUtils.TagEdit))
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Assert.Equal(4, CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId).Count)
    End Using
  End Sub

  ''' <summary>TblExpClp: the picked table's cells go to the clipboard, tab separated, a line a row; a line picked is refused.</summary>
  <Fact>
  Public Sub ExportClipboardCopiesCells()
    Dim Dwg As New Drawing
    Dim TblId As ObjectId
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Tbl As New Table With {.Position = New Point3d(0, 50, 0)}
      Tbl.SetSize(2, 2)
      TblId = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(Tbl)
      Tbl.Cells(0, 0).TextString = "A1" : Tbl.Cells(0, 1).TextString = "B1" : Tbl.Cells(1, 0).TextString = "A2" : Tbl.Cells(1, 1).TextString = "B2"
      Tr.Commit()
    End Using
    System.Windows.Forms.Clipboard.Clear()
    Dim Out As String = Drawing.Feed(Dwg.LineId.Handle.ToString & vbLf & TblId.Handle.ToString & vbLf, Sub() TblCmdUtils.ExportTo(TblCmdUtils.TblPrcFmt.Clip))
    Assert.Contains("DS> Selection Error !", Out)
    Assert.Equal("A1" & vbTab & "B1" & vbLf & "A2" & vbTab & "B2", System.Windows.Forms.Clipboard.GetText.Replace(vbCr, "").TrimEnd(ControlChars.Lf))
  End Sub

  ''' <summary>The folder of this class's drawing files, and an empty drawing file in it.</summary>
  Private Shared ReadOnly WrkDir As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-miscjobs")
  Private Shared Function DwgFile(Name As String) As String
    Directory.CreateDirectory(WrkDir)
    Dim Fil As String = Path.Combine(WrkDir, Name & ".dwg")
    Using Db As New Database(True, True)
      Db.SaveAs(Fil, DwgVersion.Current)
    End Using
    Return Fil
  End Function

  ''' <summary>DwgColQui: the open drawings, named with their folders, are saved as the quick set in the Data folder beside the plug-in.</summary>
  <Fact>
  Public Sub CollectionQuickSaveWritesTheSet()
    Dim DatDir As String = Path.Combine(Path.GetDirectoryName(GetType(DwgCmdUtils).Assembly.Location), "Data")
    Directory.CreateDirectory(DatDir)
    Dim SetFil As String = Path.Combine(DatDir, "QuickSave.dfc")
    For Each Doc As Bricscad.ApplicationServices.Document In Bricscad.ApplicationServices.Application.DocumentManager.Cast(Of Bricscad.ApplicationServices.Document).ToList
      Doc.CloseAndDiscard()
    Next
    Dim Fils() As String = {DwgFile("q1"), DwgFile("q2")}
    Dim Docs As List(Of Bricscad.ApplicationServices.Document) = Fils.Select(Function(F) Bricscad.ApplicationServices.Application.DocumentManager.Open(F)).ToList
    Try
      Dim Out As String = Drawing.Feed("", AddressOf DwgCmdUtils.CollectionQuickSave)
      Assert.Contains("DS> Set With (2) Drawings Saved to ", Out)
      Dim Lns() As String = File.ReadAllLines(SetFil, Text.Encoding.Default)
      Assert.Equal({"ZalvaVio Drawing Set", "1.0", Fils(0) & "¦Model", Fils(1) & "¦Model"}, Lns)
    Finally
      Docs.ForEach(Sub(D) D.CloseAndDiscard())
      File.Delete(SetFil)
    End Try
  End Sub

  ''' <summary>DwgPurDwl: the lock files (.dwl, .dwl2) of the folder chosen (the active drawing's) are deleted; other files stay.</summary>
  <Fact>
  Public Sub PurgeLocksDeletesLockFiles()
    Dim Doc As Bricscad.ApplicationServices.Document = Bricscad.ApplicationServices.Application.DocumentManager.Open(DwgFile("p1"))
    Dim Locks() As String = {Path.Combine(WrkDir, "p1.dwl"), Path.Combine(WrkDir, "p1.dwl2")}
    For Each Fil As String In Locks
      File.WriteAllText(Fil, "lock")
    Next
    Dim Out As String = ""
    Try
      Drawing.AnswerDialogForm(Sub(Dlg) Btn(Dlg, "okButton").PerformClick(), Sub() Out = Drawing.Feed("No" & vbLf, AddressOf DwgCmdUtils.PurgeLocks))
      Assert.False(File.Exists(Locks(0)) OrElse File.Exists(Locks(1)), Out)
      Assert.Contains("DS> Lock File [" & Locks(1) & "] Deleted.", Out)
      Assert.True(File.Exists(Path.Combine(WrkDir, "p1.dwg")))
    Finally
      Doc.CloseAndDiscard()
    End Try
  End Sub

  ''' <summary>A button of a dialog (of its class or the file dialog's base class) by its field name.</summary>
  Private Shared Function Btn(Dlg As Object, Name As String) As System.Windows.Forms.Button
    Dim Flg As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    Dim Fld As Reflection.FieldInfo = If(Dlg.GetType.GetField(Name, Flg), Dlg.GetType.BaseType.GetField(Name, Flg))
    Return CType(Fld.GetValue(Dlg), System.Windows.Forms.Button)
  End Function

  ''' <summary>GenPtsImp: each line "X,Y,Z" of the file chosen becomes a point; other lines are skipped.</summary>
  <Fact>
  Public Sub PointFileImportsPoints()
    Dim Dwg As New Drawing
    Directory.CreateDirectory(WrkDir)
    Dim FilNam As String = Path.Combine(WrkDir, "pts.csv")
    File.WriteAllLines(FilNam, {"1,2,3", "", "4,5,6", "7,8"})
    Drawing.AnswerFiles({FilNam}, Sub() Drawing.Feed("", AddressOf MiscCmdUtils.PointFile))
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Pts As List(Of Point3d) = CType(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId) _
        .Select(Function(Id) Tr.GetObject(Id, OpenMode.ForRead)).OfType(Of DBPoint).Select(Function(P) P.Position).ToList
      Assert.Equal({New Point3d(1, 2, 3), New Point3d(4, 5, 6)}, Pts)
    End Using
  End Sub

  ''' <summary>ExpGraFil: the picked line, circle and block reference, scaled by the factor, are written to the SVG file chosen in the frame of their extents (the block's circle as a closed figure along the circle); the drawing keeps its scale.</summary>
  <Fact>
  Public Sub SvgExportWritesTheObjects()
    Dim Dwg As New Drawing
    Directory.CreateDirectory(WrkDir)
    Dim FilNam As String = Path.Combine(WrkDir, "out.svg")
    File.Delete(FilNam)
    Dim RefHnd As String
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim BlkRec As New BlockTableRecord With {.Name = "RING"}
      CType(Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForWrite), BlockTable).Add(BlkRec)
      BlkRec.AppendEntity(New Circle(Point3d.Origin, Vector3d.ZAxis, 5))
      RefHnd = SupExtBlockRec.AddInsert(Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlkRec, New Point3d(6, 6, 0), 1, 0, Nothing).Handle.ToString
      Tr.Commit()
    End Using
    Dim Out As String = ""
    Drawing.AnswerFiles({FilNam}, Sub() Out = Drawing.Feed(Dwg.LineId.Handle.ToString & " " & Dwg.CircleId.Handle.ToString & " " & RefHnd & vbLf & "2" & vbLf, AddressOf MiscCmdUtils.SvgExport))
    Assert.True(File.Exists(FilNam), Out)
    Dim Svg As String = File.ReadAllText(FilNam)
    Assert.Contains("<svg xmlns='http://www.w3.org/2000/svg' version='1.1' viewBox='0.000 0.000 24.000 24.000'>", Svg)
    ' Scaled by 2 about the lower left corner (0,0): the circle's radius is 4, y counts down from the top (24).
    Assert.Contains("<circle cx=""20.000"" cy=""4.000"" r=""4.000""", Svg)
    Assert.Contains("<line x1=""0.000"" y1=""24.000"" x2=""20.000"" y2=""24.000""", Svg)
    ' The block's circle, radius 10 about (12,12) once scaled.
    Dim RefPts As Double() = Svg.Split({"<polygon points="""}, StringSplitOptions.None)(1).Split(""""c)(0).Split(" "c).Select(AddressOf Double.Parse).ToArray
    Assert.True(RefPts.Length > 8)
    For PntIdx As Integer = 0 To RefPts.Length - 2 Step 2
      Assert.Equal(10.0, Math.Sqrt((RefPts(PntIdx) - 12) ^ 2 + (RefPts(PntIdx + 1) - 12) ^ 2), 3)
    Next
    Assert.Equal(2.0, Dwg.Open(Of Circle)(Dwg.CircleId).Radius)
    ' An open polyline whose second segment is a half circle (bulge 1, right of its chord) ends at its last vertex.
    Dim Pln As New Polyline
    Pln.AddVertexAt(0, New Point2d(0, 0), 0, 0, 0) : Pln.AddVertexAt(1, New Point2d(10, 0), 1, 0, 0) : Pln.AddVertexAt(2, New Point2d(10, 10), 0, 0, 0)
    Dim PlnHnd As String = Drawing.Add(Dwg, Pln).Handle.ToString
    File.Delete(FilNam)
    Drawing.AnswerFiles({FilNam}, Sub() Drawing.Feed(PlnHnd & vbLf & "1" & vbLf, AddressOf MiscCmdUtils.SvgExport))
    Assert.Contains("<path d=""M 0.000 10.000 L 10.000 10.000 A 5.000 5.000 0 0 0 10.000 0.000"" ", File.ReadAllText(FilNam))
    ' A 270 degree arc and a 270 degree bulge take the large arc, and the view box is the frame of the extents (5,5)-(15,15), written with points where the culture writes commas.
    Pln = New Polyline : Pln.AddVertexAt(0, New Point2d(10, 15), Math.Tan(3 * Math.PI / 8), 0, 0) : Pln.AddVertexAt(1, New Point2d(15, 10), 0, 0, 0)
    PlnHnd = Drawing.Add(Dwg, Pln).Handle.ToString & " " & Drawing.Add(Dwg, New Arc(New Point3d(10, 10, 0), 5, 0, 1.5 * Math.PI)).Handle.ToString
    File.Delete(FilNam)
    Dim Cul As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
    Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
    Try
      Drawing.AnswerFiles({FilNam}, Sub() Drawing.Feed(PlnHnd & vbLf & "1" & vbLf, AddressOf MiscCmdUtils.SvgExport))
    Finally
      Threading.Thread.CurrentThread.CurrentCulture = Cul
    End Try
    Svg = File.ReadAllText(FilNam)
    Assert.Contains("viewBox='0.000 0.000 10.000 10.000'>", Svg)
    Assert.Contains("""M 5.000 0.000 A 5.000 5.000 0 1 0 10.000 5.000""", Svg)
    Assert.Contains("""M 10.000 5.000 A 5.000 5.000 0 1 0 5.000 10.000""", Svg)
  End Sub

End Class
