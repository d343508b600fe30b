' The drawing dialogs: each dialog is made as its command makes it (behind the licence
' gate), its controls set and its button handlers called as a click calls them. A file picked in
' a modal file dialog is given to the form as that pick leaves it (its side drawing and list).
Imports System.Reflection
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports CadApp = Bricscad.ApplicationServices.Application
Imports ZalvaVio

''' <summary>
''' Each check builds a form directly and reaches its private controls and handlers by reflection,
''' so no window has to be shown. A handler is called in place of a click, and the check then reads
''' the drawing held by Dwg.Doc or the files written to disk.
''' </summary>
Public Class DwgDialogTests
  ''' <summary>A form's control (a WithEvents property) or field.</summary>
  Private Shared Function Fld(Of T)(Frm As Object, Name As String) As T
    ' In VB a WithEvents member is a property, so properties are tried first. Public and
    ' non-public instance members are both searched.
    Dim Prp As PropertyInfo = Frm.GetType.GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
    ' GetValue without an index suits a plain property. CType then casts to T and throws
    ' InvalidCastException if the control has another type.
    If Prp IsNot Nothing Then Return CType(Prp.GetValue(Frm), T)
    ' If neither a property nor a field has the name, GetField returns Nothing and the GetValue
    ' call throws, which fails the check at that point.
    Return CType(Frm.GetType.GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Frm), T)
  End Function
  Private Shared Sub SetFld(Frm As Object, Name As String, Value As Object)
    ' Only non-public instance fields are searched. This is how a form's private side database
    ' (DatBas) is set without a file pick.
    Frm.GetType.GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Frm, Value)
  End Sub
  ''' <summary>Calls a form's event handler (a button's Click and the like) as the event does.</summary>
  Private Shared Sub Fire(Frm As Object, Handler As String, Optional Args As Object() = Nothing)
    ' Only non-public instance methods are found. Without Args the handler gets the form as sender
    ' and EventArgs.Empty, which fits an (Object, EventArgs) handler. Handlers with other
    ' signatures, such as ReadFilters or Add2Grid, must be given their own argument array.
    Frm.GetType.GetMethod(Handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Frm, If(Args, {Frm, EventArgs.Empty}))
  End Sub
  Private Shared Function Temp(Name As String) As String
    Dim Dir As String = Path.Combine(Path.GetTempPath, "zalvavio-tests-dwgdialog")
    ' CreateDirectory does nothing when the folder already exists, so every call is safe to
    ' repeat. The file itself is not created here.
    Directory.CreateDirectory(Dir)
    Return Path.Combine(Dir, Name)
  End Function
  ''' <summary>A drawing file made by the action given (in a transaction of a new drawing).</summary>
  Private Shared Function SaveDrawing(Name As String, Fill As Action(Of Database, Transaction)) As String
    Dim FilNam As String = Temp(Name)
    ' True, True builds the default tables without tying the database to an open document, so Fill
    ' can add records to them straight away.
    Using Db As New Database(True, True)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        ' Fill works inside the transaction, so anything it adds is stored only by the Commit that
        ' follows.
        Fill(Db, Tr)
        Tr.Commit()
      End Using
      ' SaveAs runs after the transaction is disposed, so the file holds the committed state.
      Db.SaveAs(FilNam, DwgVersion.Current)
    End Using
    Return FilNam
  End Function
  Private Shared Function ReadSide(FilNam As String) As Database
    ' False, False makes an empty database for ReadDwgFile to fill. The caller owns the result and
    ' disposes it where it uses Using.
    Dim Db As New Database(False, False)
    ' FileShare.ReadWrite lets the same file be read again and saved back to while it is open, as
    ' PrpEdt does with b.dwg.
    Db.ReadDwgFile(FilNam, FileShare.ReadWrite, False, Nothing)
    Return Db
  End Function
  Private Shared Function UcsNames(Db As Database) As List(Of String)
    Using Tr As Transaction = Db.TransactionManager.StartTransaction
      ' The UCS table is enumerated as record ids and each record is opened for its name. The
      ' table of a new drawing starts empty, which ImpUcs relies on.
      Return CType(Tr.GetObject(Db.UcsTableId, OpenMode.ForRead), UcsTable).Select(Function(i) CType(Tr.GetObject(i, OpenMode.ForRead), UcsTableRecord).Name).ToList
    End Using
  End Function

  ''' <summary>DwgImpUcs: the selected UCS of the picked drawing (its values shown) is copied into the active drawing; OK with no file picked copies nothing.</summary>
  <Fact>
  Public Sub ImpUcsCopiesSelectedUcs()
    ' North gets origin (1,2,3) and an X axis along world Y, so each label checked below shows a
    ' value that tells the fields apart. South keeps the defaults.
    Dim Src As String = SaveDrawing("ucs.dwg", Sub(Db, Tr)
                                                Dim Tbl As UcsTable = Tr.GetObject(Db.UcsTableId, OpenMode.ForWrite)
                                                Tbl.Add(New UcsTableRecord With {.Name = "North", .Origin = New Point3d(1, 2, 3), .XAxis = Vector3d.YAxis, .YAxis = -Vector3d.XAxis})
                                                Tbl.Add(New UcsTableRecord With {.Name = "South"})
                                              End Sub)
    Dim Dwg As New Drawing
    Using Frm As New DwgImpUCS
      ' With no side database set, as when no file was picked, Accept must leave the active
      ' drawing without any UCS.
      Fire(Frm, "Accept_Click")
    End Using
    Assert.Empty(UcsNames(Dwg.Doc.Database))
    Using Frm As New DwgImpUCS
      ' The side database is set the way a file pick leaves it, and the list is filled with the
      ' names that pick would list.
      SetFld(Frm, "DatBas", ReadSide(Src))
      Dim Lst As ListBox = Fld(Of ListBox)(Frm, "UcsLst")
      Lst.Items.AddRange({"North", "South"})
      Lst.SetSelected(0, True)
      ' The selection handler is called directly so the value labels show the values of North.
      Fire(Frm, "UcsLst_SelectedIndexChanged")
      ' OrgHor shows the X of North's origin, 1.
      Assert.Equal("1", Fld(Of Label)(Frm, "OrgHor").Text)
      ' XaxVer shows the Y part of North's X axis, which is 1 because that axis is world Y.
      Assert.Equal("1", Fld(Of Label)(Frm, "XaxVer").Text)
      Fire(Frm, "Accept_Click")
    End Using
    ' Only the selected North arrives; South, never selected, stays out.
    Assert.Equal({"North"}, UcsNames(Dwg.Doc.Database))
  End Sub

  ''' <summary>DwgImpFlt: the picked drawing's layer filters are listed and the selected one is added to the active drawing; none selected says so.</summary>
  <Fact>
  Public Sub ImpFltCopiesSelectedFilter()
    Dim Src As String = SaveDrawing("filters.dwg", Sub(Db, Tr)
                                                    ' The filter tree is read from the drawing, changed,
                                                    ' and assigned back on the last line, which is what
                                                    ' stores the two nested filters.
                                                    Dim Tre = Db.LayerFilters
                                                    Tre.Root.NestedFilters.Add(New Teigha.LayerManager.LayerFilter With {.Name = "Walls", .FilterExpression = "NAME==""A-WALL*"""})
                                                    Tre.Root.NestedFilters.Add(New Teigha.LayerManager.LayerFilter With {.Name = "Doors", .FilterExpression = "NAME==""A-DOOR*"""})
                                                    Db.LayerFilters = Tre
                                                  End Sub)
    Dim Dwg As New Drawing
    Using Frm As New DwgImpFilter
      ' ReadFilters takes the drawing's path as its only argument, the path a file pick would hand
      ' it.
      Fire(Frm, "ReadFilters", {Src})
      Dim Lst As ListBox = Fld(Of ListBox)(Frm, "FltLst")
      Assert.Equal(2, Lst.Items.Count)
      ' With nothing selected, Accept only writes its message, which is searched for in the text
      ' Feed returns.
      Assert.Contains("No Filter Selected!", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
      Lst.SetSelected(Lst.Items.IndexOf("Walls"), True)
      Fire(Frm, "FltLst_SelectedIndexChanged")
      ' The expression label shows the selected filter's expression exactly, quotes included.
      Assert.Equal("NAME==""A-WALL*""", Fld(Of Label)(Frm, "FltExp").Text)
      Assert.Contains("1 Layer Filter(s) Imported!", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
    End Using
    Dim Got = Dwg.Doc.Database.LayerFilters.Root.NestedFilters
    ' Single fails if Doors came along too or if Walls was added twice.
    Assert.Equal("Walls", Got.Single.Name)
  End Sub

  ''' <summary>DwgCmpMul: each drawing is compared with the first, names lacking or added per category; a single drawing is refused.</summary>
  <Fact>
  Public Sub CmpMulListsDifferencesWithFirstDrawing()
    Dim Bas As String = SaveDrawing("base.dwg", Sub(Db, Tr)
                                                 ' The base drawing differs from a default drawing
                                                 ' only by layer Walls.
                                                 CType(Tr.GetObject(Db.LayerTableId, OpenMode.ForWrite), LayerTable).Add(New LayerTableRecord With {.Name = "Walls"})
                                               End Sub)
    Dim Oth As String = SaveDrawing("other.dwg", Sub(Db, Tr)
                                                  ' The other drawing differs by layer Doors and block
                                                  ' Chair, so the comparison should find exactly three
                                                  ' names.
                                                  CType(Tr.GetObject(Db.LayerTableId, OpenMode.ForWrite), LayerTable).Add(New LayerTableRecord With {.Name = "Doors"})
                                                  CType(Tr.GetObject(Db.BlockTableId, OpenMode.ForWrite), BlockTable).Add(New BlockTableRecord With {.Name = "Chair"})
                                                End Sub)
    Dim Dwg As New Drawing
    Using Frm As New DwgCompMulti
      Dim Lst As ListBox = Fld(Of ListBox)(Frm, "FilLst")
      Lst.Items.Add(Bas)
      ' With one file in the list the comparison is refused before any file is read.
      Assert.Contains("Select At Least Two Drawings To Compare!", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
      Lst.Items.Add(Oth)
      ' Three differences: Walls missing from the second drawing, and Doors and Chair added by it.
      Assert.Contains("3 Difference(s) Found!", Drawing.Feed("", Sub() Fire(Frm, "Accept_Click")))
      ' Cells 1 to 3 of each row hold category, name and status, joined with colons. Cell 0 is not
      ' checked.
      Dim Rows = Fld(Of DataGridView)(Frm, "ResGrd").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & ":" & r.Cells(2).Value & ":" & r.Cells(3).Value).ToList
      ' The expected order puts layers before blocks and, within layers, the name missing from the
      ' second drawing before the one it adds.
      Assert.Equal({"Layers:Walls:Not Found", "Layers:Doors:Added", "Blocks:Chair:Added"}, Rows)
    End Using
  End Sub

  ''' <summary>DwgHisDia: the palette lists saved drawings as they open, the latest first.</summary>
  <Fact>
  Public Sub HisDiaListsOpenedDrawings()
    ' Both drawings are empty; only their file names tell them apart in the palette.
    Dim One As String = SaveDrawing("one.dwg", Sub(Db, Tr)
                                               End Sub)
    Dim Two As String = SaveDrawing("two.dwg", Sub(Db, Tr)
                                               End Sub)
    Dim Dwg As New Drawing
    Using Ctl As New DwgHistory
      ' The palette's load handler is called before any drawing opens, so both opens below are
      ' seen by it.
      Fire(Ctl, "DwgHistory_Load")
      ' The second argument is forReadOnly, so each drawing opens for writing and becomes active
      ' in turn.
      CadApp.DocumentManager.Open(One, False)
      CadApp.DocumentManager.Open(Two, False)
      Dim Lst As ListBox = Fld(Of ListBox)(Ctl, "HisLst")
      ' Paths are compared in full form. Two, opened last, heads the list.
      Assert.Equal(Path.GetFullPath(Two), CStr(Lst.Items(0)))
      Assert.Equal(Path.GetFullPath(One), CStr(Lst.Items(1)))
      ' A double-click on the older one makes it current again.
      Lst.SelectedIndex = 1
      ' The double-click handler reads the list's SelectedIndex, set just above, to pick the
      ' entry.
      Fire(Ctl, "HisLst_DoubleClick")
      Assert.Equal(Path.GetFullPath(One), CadApp.DocumentManager.MdiActiveDocument.Name)
      ' The drawing made current again moves back to the top of the list.
      Assert.Equal(Path.GetFullPath(One), CStr(Lst.Items(0)))
    End Using
  End Sub
  Private Shared Sub AddLayer(Db As Database, Tr As Transaction, Name As String)
    ' The layer is added by name only, to the drawing that SaveDrawing's Fill receives.
    CType(Tr.GetObject(Db.LayerTableId, OpenMode.ForWrite), LayerTable).Add(New LayerTableRecord With {.Name = Name})
  End Sub
  Private Shared Sub AddText(Db As Database, Tr As Transaction, Txt As String)
    Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForWrite)
    ' The text is one entity and the line below it another, so every drawing built with AddText
    ' holds two model-space entities. PrpEdt checks that count, and EdtMul expects one text row
    ' and one line row per drawing.
    Ms.AppendEntity(New DBText With {.Position = New Point3d(1, 1, 0), .Height = 1, .TextString = Txt})
    Ms.AppendEntity(New Line(Point3d.Origin, New Point3d(5, 5, 0)))
  End Sub
  Private Shared Function GridRows(Grd As DataGridView) As List(Of String)
    ' The new-row placeholder of an editable grid is skipped. Cells are joined with "|", and an
    ' empty cell becomes an empty string, so a blank column shows as two bars side by side.
    Return Grd.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))).ToList
  End Function

  ''' <summary>DwgCmpDet: with Layers checked, the old drawing's layer missing from the new one and the new one's own are listed.</summary>
  <Fact>
  Public Sub CmpDetListsLayerDifferences()
    Dim Old As String = SaveDrawing("old.dwg", Sub(Db, Tr) AddLayer(Db, Tr, "Walls"))
    Dim Nw As String = SaveDrawing("new.dwg", Sub(Db, Tr) AddLayer(Db, Tr, "Doors"))
    Dim Dwg As New Drawing
    ' The active drawing gets a paper layout of its own before the comparison runs; the check
    ' after the form is closed depends on it.
    LayoutManager.Current.CreateLayout("Sheet")
    Using Frm As New DwgCompDetail
      Fire(Frm, "MainForm_Load")
      ' Every CheckBox property whose name starts with Chk is cleared except ChkLay, so only
      ' layers are compared.
      For Each Prp As PropertyInfo In Frm.GetType.GetProperties(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Where(Function(p) p.Name.StartsWith("Chk") AndAlso p.PropertyType Is GetType(CheckBox))
        CType(Prp.GetValue(Frm), CheckBox).Checked = (Prp.Name = "ChkLay")
      Next
      Fld(Of TextBox)(Frm, "OldFil").Text = Old
      Fld(Of TextBox)(Frm, "NewFil").Text = Nw
      ' Accept reads both paths from the text boxes, as typing them does.
      Fire(Frm, "Accept_Click")
      Dim Rows As List(Of String) = GridRows(Fld(Of DataGridView)(Frm, "ResGrd"))
      ' Columns are category, blank, old name, new name and status. Walls sits in the old-name
      ' column with "Not Found", and Doors sits in the new-name column with "Added".
      Assert.Contains("Layers||Walls||Not Found", Rows)
      Assert.Contains("Layers|||Doors|Added", Rows)
    End Using
    ' The active drawing holds a layout of its own, so the placeholder "." is deleted.
    Assert.False(LayoutManager.Current.GetLayoutId(".").IsValid)
  End Sub

  ''' <summary>DwgSrcFil: only the drawing whose text holds the word is found; the selected result is queued to open on exit; a listed file that is no drawing is passed over and the search goes on to the next.</summary>
  <Fact>
  Public Sub SrcFilFindsDrawingWithWord()
    ' The hit drawing holds "BOLT" in upper case, and the search word below is "bolt", so a match
    ' here means the search ignores case.
    Dim Hit As String = SaveDrawing("hit.dwg", Sub(Db, Tr) AddText(Db, Tr, "ANCHOR BOLT M8"))
    Dim Mis As String = SaveDrawing("miss.dwg", Sub(Db, Tr) AddText(Db, Tr, "WASHER"))
    Dim Dwg As New Drawing
    ' The open queue is cleared so the final check sees only what this search queues.
    AppSupport.OpnCol.Clear()
    Using Frm As New DwgSearch
      Fire(Frm, "MainForm_Load")
      Fire(Frm, "Add2Grid", {Hit})
      Fire(Frm, "Add2Grid", {Mis})
      ' The text file is never created. The grid check below expects just two rows, so Add2Grid
      ' does not list this path.
      Fire(Frm, "Add2Grid", {Temp("notes.txt")})
      ' SrcTxt makes the search look through the drawings' text.
      Fld(Of CheckBox)(Frm, "SrcTxt").Checked = True
      Fld(Of TextBox)(Frm, "SrcStr").Text = "bolt"
      ' The handler runs the whole search before returning. The button is back at "Start"
      ' afterwards, as the second run shows.
      Fire(Frm, "StartStop_Click")
      Dim Res As ListBox = Fld(Of ListBox)(Frm, "SrcRes")
      Assert.Equal({Hit}, Res.Items.Cast(Of String).ToArray)
      ' Only the first two cells of each row are compared: the path and the result. The miss
      ' drawing gets an empty result.
      Assert.Equal({Hit & "|Search word(s) found in drawing.", Mis & "|"}, GridRows(Fld(Of DataGridView)(Frm, "PrcGrd")).Select(Function(r) String.Join("|", r.Split("|"c).Take(2))).ToArray)
      Fld(Of CheckBox)(Frm, "OpnExi").Checked = True
      Res.SetSelected(0, True)
      ' With OpnExi checked and the hit selected, closing the form queues the hit to be opened.
      Fire(Frm, "Cancel_Click")
    End Using
    ' Only the selected hit is queued; the miss never reached the result list.
    Assert.Equal({Hit}, AppSupport.OpnCol.ToArray)
    Dim Bad As String = Temp("bad.dwg")
    File.WriteAllText(Bad, "not a drawing")
    Using Frm As New DwgSearch
      Fire(Frm, "MainForm_Load")
      ' The broken file is listed first, so the search must pass over it to reach the hit.
      Fire(Frm, "Add2Grid", {Bad})
      Fire(Frm, "Add2Grid", {Hit})
      Fld(Of CheckBox)(Frm, "SrcTxt").Checked = True
      Fld(Of TextBox)(Frm, "SrcStr").Text = "bolt"
      Fire(Frm, "StartStop_Click")
      Assert.Equal({Hit}, Fld(Of ListBox)(Frm, "SrcRes").Items.Cast(Of String).ToArray)
      ' The button text shows the search ran to the end instead of stopping at the broken file.
      Assert.Equal("Start", Fld(Of Button)(Frm, "StartStop").Text)
    End Using
  End Sub

  ''' <summary>DwgImpVue: the selected view of the picked drawing, its values shown, is copied into the active drawing.</summary>
  <Fact>
  Public Sub ImpVueCopiesSelectedView()
    Dim Src As String = SaveDrawing("views.dwg", Sub(Db, Tr)
                                                  Dim Tbl As ViewTable = Tr.GetObject(Db.ViewTableId, OpenMode.ForWrite)
                                                  ' Plan gets width 20 and target elevation 3, the
                                                  ' values the labels are checked against. Detail
                                                  ' keeps the defaults.
                                                  Tbl.Add(New ViewTableRecord With {.Name = "Plan", .CenterPoint = New Point2d(5, 6), .Height = 10, .Width = 20, .Target = New Point3d(1, 2, 3)})
                                                  Tbl.Add(New ViewTableRecord With {.Name = "Detail"})
                                                  ' Sheet is tied to the Model layout's id in the
                                                  ' source drawing, so copying it has to carry that
                                                  ' link across.
                                                  Tbl.Add(New ViewTableRecord With {.Name = "Sheet", .Layout = CType(Tr.GetObject(Db.LayoutDictionaryId, OpenMode.ForRead), DBDictionary).GetAt("Model")})
                                                End Sub)
    Dim Dwg As New Drawing
    Using Frm As New DwgImpView
      SetFld(Frm, "DatBas", ReadSide(Src))
      Dim Lst As ListBox = Fld(Of ListBox)(Frm, "VueLst")
      Lst.Items.AddRange({"Plan", "Detail", "Sheet"})
      Lst.SetSelected(0, True)
      Fire(Frm, "VueLst_SelectedIndexChanged")
      ' Control is asked for, not a concrete type, so the check holds whether VueWid is a label or
      ' a text box.
      Assert.Equal("20", Fld(Of Control)(Frm, "VueWid").Text)
      ' TarElv shows the Z of Plan's target, 3.
      Assert.Equal("3", Fld(Of Control)(Frm, "TarElv").Text)
      ' A view of a layout goes with it.
      Lst.SetSelected(2, True)
      ' The checks below expect Plan and Sheet copied and Detail not. Plan therefore stays
      ' selected along with Sheet when Accept runs.
      Fire(Frm, "Accept_Click")
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Tbl As ViewTable = Tr.GetObject(Dwg.Doc.Database.ViewTableId, OpenMode.ForRead)
      Assert.True(Tbl.Has("Plan"))
      Assert.True(Tbl.Has("Sheet"))
      Assert.False(Tbl.Has("Detail"))
      ' Plan's width of 20 crosses over with the record, not just its name.
      Assert.Equal(20.0, CType(Tr.GetObject(Tbl("Plan"), OpenMode.ForRead), ViewTableRecord).Width)
    End Using
  End Sub

  ''' <summary>DwgInsMul: each drawing of the list goes into model space as a block named after its file, placed along the array row.</summary>
  <Fact>
  Public Sub InsMulInsertsDrawingsAlongRow()
    Dim One As String = SaveDrawing("part1.dwg", Sub(Db, Tr) AddText(Db, Tr, "ONE"))
    Dim Two As String = SaveDrawing("part2.dwg", Sub(Db, Tr) AddText(Db, Tr, "TWO"))
    Dim Dwg As New Drawing
    Using Frm As New DwgInsMulti
      Fire(Frm, "MainForm_Load")
      Dim Grd As DataGridView = Fld(Of DataGridView)(Frm, "PrcGrd")
      ' Each row holds layout, file name and folder; the path is split so the form can rebuild it
      ' from name and folder.
      Grd.Rows.Add("Model", "part1.dwg", Path.GetDirectoryName(One))
      Grd.Rows.Add("Model", "part2.dwg", Path.GetDirectoryName(Two))
      Fld(Of TextBox)(Frm, "InsHor").Text = "0" : Fld(Of TextBox)(Frm, "InsVer").Text = "0"
      Fld(Of TextBox)(Frm, "SclHor").Text = "2" : Fld(Of TextBox)(Frm, "SclVer").Text = "2"
      ' The angle is typed in degrees; 90 must end up as pi/2 radians on each insert.
      Fld(Of TextBox)(Frm, "RotAng").Text = "90"
      Fld(Of CheckBox)(Frm, "InsExp").Checked = False
      ' UseArr with 5 columns 100 apart places the drawings one after another along a row.
      Fld(Of CheckBox)(Frm, "UseArr").Checked = True
      Fld(Of TextBox)(Frm, "ColCnt").Text = "5" : Fld(Of TextBox)(Frm, "ColWid").Text = "100"
      Fire(Frm, "Accept_Click")
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Refs = Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of BlockReference).ToList
      ' Block names are the file names without .dwg, in list order.
      Assert.Equal({"part1", "part2"}, Refs.Select(Function(r) r.Name).ToArray)
      ' The second drawing takes column 1: X = 0 + 1 × 100 = 100, Y stays 0.
      Assert.Equal(New Point3d(100, 0, 0), Refs(1).Position)
      ' SclHor 2 becomes the X scale of the first insert.
      Assert.Equal(2.0, Refs(0).ScaleFactors.X)
      ' 90 degrees is compared as pi/2 to nine decimal places.
      Assert.Equal(Math.PI / 2, Refs(0).Rotation, 9)
    End Using
  End Sub

  ''' <summary>DwgInsMul: Help ... opens the dialog's help page.</summary>
  <Fact>
  Public Sub InsMulHelpOpensItsPage()
    Dim Dwg As New Drawing
    ' The form is shown as a real modal dialog, and the second action works on it while it is
    ' open; the help click must happen with the dialog live.
    Dim Out As String = Drawing.Feed("", Sub() Drawing.WithDialog(Sub() CadApp.ShowModalDialog(New DwgInsMulti),
                                                                  Sub(Dlg)
                                                                    Fld(Of Button)(Dlg, "ShoHlp").PerformClick()
                                                                    ' Closing the dialog lets ShowModalDialog return so
                                                                    ' Feed can hand back the text written.
                                                                    Dlg.Close()
                                                                  End Sub))
    ' Path.Combine builds the expected fragment with the platform's separator, so the check does
    ' not depend on the separator.
    Assert.Contains(Path.Combine("Help", "DwgInsMul.htm"), Out)
  End Sub

  ''' <summary>Points a form's folder tree at a folder, as choosing it in the tree does.</summary>
  Private Shared Sub PickFolder(Frm As Object, Dir As String)
    Dim Tre As DotNetSupp.DirTreeX = Fld(Of DotNetSupp.DirTreeX)(Frm, "DirTre")
    ' The node's key and Tag are both the folder path, which is where the tree's path handling
    ' reads a chosen folder from.
    Dim Nod As TreeNode = Tre.TreVue.Nodes.Add(Dir, Path.GetFileName(Dir))
    Nod.Tag = Dir
    ' Selecting the node does not by itself run the form's handler, so callers fire
    ' DirTre_PathSelected next.
    Tre.TreVue.SelectedNode = Nod
  End Sub
  Private Shared Function Folder(Name As String) As String
    Dim Dir As String = Temp(Name)
    ' The folder is emptied on every run, so listings see only the files the check puts there.
    If Directory.Exists(Dir) Then Directory.Delete(Dir, True)
    Directory.CreateDirectory(Dir)
    Return Dir
  End Function

  ''' <summary>DwgPrpEdt: the folder's drawings are listed, the chosen one's title is shown, and the edited title is saved into the file.</summary>
  <Fact>
  Public Sub PrpEdtSavesEditedTitle()
    Dim Dir As String = Folder("props")
    For Each Nam As String In {"a.dwg", "b.dwg"}
      ' Each drawing is built in the scratch folder and then moved into the picked folder, giving
      ' each two entities.
      File.Move(SaveDrawing(Nam, Sub(Db, Tr) AddText(Db, Tr, Nam)), Path.Combine(Dir, Nam))
    Next
    Using Db As Database = ReadSide(Path.Combine(Dir, "b.dwg"))
      ' SummaryInfo is replaced as a whole: the builder copies the current values and changes only
      ' Title.
      Db.SummaryInfo = New DatabaseSummaryInfoBuilder(Db.SummaryInfo) With {.Title = "Old Title"}.ToDatabaseSummaryInfo
      ' The drawing is saved back over the file it was read from; the share mode used by ReadSide
      ' allows this.
      Db.SaveAs(Path.Combine(Dir, "b.dwg"), DwgVersion.Current)
    End Using
    Dim Dwg As New Drawing
    Using Frm As New DwgPropsEdit
      Fire(Frm, "MainForm_Load")
      PickFolder(Frm, Dir)
      Fire(Frm, "DirTre_PathSelected")
      Dim Lst As ListBox = Fld(Of ListBox)(Frm, "FilLst")
      Assert.Equal({"a.dwg", "b.dwg"}, Lst.Items.Cast(Of String).ToArray)
      ' The backup button is cleared so saving leaves no extra file in the folder.
      Fld(Of ToolStripButton)(Frm, "BakFil").Checked = False
      Lst.SelectedIndex = 1
      ' The selection handler loads b.dwg's summary into the form's fields.
      Fire(Frm, "FilLst_SelectedIndexChanged")
      Dim Tit As TextBox = Fld(Of TextBox)(Frm, "SumTit")
      Assert.Equal("Old Title", Tit.Text)
      Tit.Text = "New Title"
      ' Sorting the custom rows keeps the summary as edited.
      Fire(Frm, "TbrSrt_Click")
      ' TbrSrt_Click, fired just above, must not reload the summary over the typed title.
      Assert.Equal("New Title", Tit.Text)
      ' MasSav writes the form's summary into the selected file.
      Fire(Frm, "MasSav_Click")
    End Using
    Using Db As Database = ReadSide(Path.Combine(Dir, "b.dwg"))
      Assert.Equal("New Title", Db.SummaryInfo.Title)
      Using Tr As Transaction = Db.TransactionManager.StartTransaction
        ' Two entities after saving show that only the properties changed and the geometry stayed.
        Assert.Equal(2, CType(Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord).Cast(Of ObjectId).Count)
      End Using
    End Using
  End Sub

  ''' <summary>DwgPrpEdt: the custom-property grid's Move Down and Move to Bottom move the selected row.</summary>
  <Fact>
  Public Sub PrpEdtMovesCustomRowsDown()
    Dim Dwg As New Drawing
    Drawing.WithDialog(Sub() CadApp.ShowModalDialog(New DwgPropsEdit),
                       Sub(Dlg)
                         Dim Grd As DataGridView = Fld(Of DataGridView)(Dlg, "CusGrd")
                         For Each Nam As String In {"A", "B", "C"}
                           Grd.Rows.Add(Nam, "")
                         Next
                         ' The lambda reads column 0 of rows 0 to 2 afresh on each call, so it
                         ' reflects every move.
                         Dim Names = Function() String.Join(" ", Enumerable.Range(0, 3).Select(Function(i) Grd(0, i).Value))
                         ' Row 0, holding A, is made current; both toolbar buttons act on the
                         ' current row.
                         Grd.CurrentCell = Grd(0, 0)
                         Fld(Of ToolStripButton)(Dlg, "TbrDnn").PerformClick()
                         ' Move Down swaps A with the row below: A B C becomes B A C.
                         Assert.Equal("B A C", Names())
                         Fld(Of ToolStripButton)(Dlg, "TbrBot").PerformClick()
                         ' A is now in row 1; Move to Bottom sends it past C: B C A.
                         Assert.Equal("B C A", Names())
                         Dlg.Close()
                       End Sub)
  End Sub

  ''' <summary>DwgOpnFil: the Details page lists the folder's drawings with their titles; the selected one is queued to open.</summary>
  <Fact>
  Public Sub OpnFilQueuesSelectedDrawing()
    Dim Dir As String = Folder("open")
    For Each Nam As String In {"p1.dwg", "p2.dwg"}
      Using Db As New Database(True, True)
        ' Each drawing's title is derived from its file name, so each listed row can be checked
        ' against its own name.
        Db.SummaryInfo = New DatabaseSummaryInfoBuilder With {.Title = "Title " & Nam}.ToDatabaseSummaryInfo
        Db.SaveAs(Path.Combine(Dir, Nam), DwgVersion.Current)
      End Using
    Next
    ' The text file must be left out of the drawing list.
    File.WriteAllText(Path.Combine(Dir, "readme.txt"), "not a drawing")
    Dim Dwg As New Drawing
    AppSupport.OpnCol.Clear()
    Using Frm As New DwgOpen
      Fire(Frm, "MainForm_Load")
      Dim Tab As TabControl = Fld(Of TabControl)(Frm, "OptTab")
      Tab.SelectedTab = Tab.TabPages.Cast(Of TabPage).First(Function(p) p.Text = "Details")
      Fld(Of CheckBox)(Frm, "PrvTog").Checked = False
      ' Preview is off and titles are on, so the Details grid fills the _Title column without
      ' drawing previews.
      Fld(Of CheckBox)(Frm, "TitTog").Checked = True
      PickFolder(Frm, Dir)
      Fire(Frm, "DirTre_PathSelected")
      Dim Grd As DataGridView = Fld(Of DataGridView)(Frm, "FilGrd")
      ' Name and title are paired per row and sorted, so listing order does not matter.
      Assert.Equal({"p1.dwg|Title p1.dwg", "p2.dwg|Title p2.dwg"}, Grd.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("_Name").Value & "|" & r.Cells("_Title").Value).OrderBy(Function(x) x).ToArray)
      ' A drawing named in upper case is listed too.
      File.Copy(Path.Combine(Dir, "p1.dwg"), Path.Combine(Dir, "P3.DWG"))
      ' The folder is listed again after the upper-case copy appears; a case-sensitive extension
      ' match would miss P3.DWG.
      Fire(Frm, "DirTre_PathSelected")
      Assert.Contains("P3.DWG", Grd.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("_Name").Value)))
      ' In a 12-hour culture the List page's file time keeps its AM/PM.
      Dim Cul As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
      ' en-US uses a 12-hour long time, so an afternoon file time shows PM. The earlier culture is
      ' restored in Finally so other checks keep theirs.
      Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
      Try
        ' The afternoon time 15:04:05 is chosen so that a 24-hour format would show "15" and fail.
        File.SetLastWriteTime(Path.Combine(Dir, "p1.dwg"), New Date(2024, 5, 6, 15, 4, 5))
        Tab.SelectedTab = Tab.TabPages.Cast(Of TabPage).First(Function(p) p.Text = "List")
        Fire(Frm, "DirTre_PathSelected")
        ' Reading Handle creates the list's native window, which selecting an item needs before
        ' the form can react to it.
        Dim Lst As ListView = Fld(Of ListView)(Frm, "LstVue") : Dim Hnd As IntPtr = Lst.Handle
        Lst.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "p1.dwg").Selected = True
        ' 15:04:05 in en-US long-time form is "3:04:05 PM".
        Assert.Equal("3:04:05 PM", Fld(Of Label)(Frm, "FilTim").Text)
      Finally
        Threading.Thread.CurrentThread.CurrentCulture = Cul
      End Try
      Tab.SelectedTab = Tab.TabPages.Cast(Of TabPage).First(Function(p) p.Text = "Details")
      ' The selection is cleared first so p2 is the only selected row when Accept reads it.
      Grd.ClearSelection()
      Grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("_Name").Value) = "p2.dwg").Selected = True
      Fire(Frm, "Accept_Click")
    End Using
    ' The queue holds the full path of p2, built from the folder and the row's name.
    Assert.Equal({Path.Combine(Dir, "p2.dwg")}, AppSupport.OpnCol.ToArray)
  End Sub

  ''' <summary>DwgPrpPst: copied drawing properties on the clipboard are pasted into the active drawing, only the checked ones; other clipboard text leaves OK off.</summary>
  <Fact>
  Public Sub PrpPstPastesCheckedProperties()
    Dim Dwg As New Drawing
    ' ChrW(166) is the separator between name and value. Without the ClipVers header line the
    ' clipboard text is not taken as copied properties, and OK stays off.
    Clipboard.SetText("Title" & ChrW(166) & "Not copied properties")
    Using Frm As New DwgPropsPaste
      Fire(Frm, "MainForm_Load")
      Assert.False(Fld(Of Button)(Frm, "Accept").Enabled)
    End Using
    ' Lines are joined with CRLF: the header, then title, author, last-saved-by and a custom entry
    ' whose name and value are split by "|".
    Clipboard.SetText(String.Join(vbCrLf, {"ClipVers" & ChrW(166) & "1", "Title" & ChrW(166) & "Site Plan", "Author" & ChrW(166) & "JD", "LastSavedBy" & ChrW(166) & "XX", "Custom" & ChrW(166) & "Rev|B"}))
    Using Frm As New DwgPropsPaste
      Fire(Frm, "MainForm_Load")
      Assert.True(Fld(Of Button)(Frm, "Accept").Enabled)
      For Each Nam As String In {"PstTit", "PstAut", "PstCus", "PstLsb"}
        ' Every box is checked except PstLsb, so last-saved-by must not be applied.
        Fld(Of CheckBox)(Frm, Nam).Checked = (Nam <> "PstLsb")
      Next
      Fire(Frm, "Accept_Click")
    End Using
    Dim Sum As New DatabaseSummaryInfoBuilder(Dwg.Doc.Database.SummaryInfo)
    Assert.Equal("Site Plan", Sum.Title)
    Assert.Equal("JD", Sum.Author)
    ' Only the absence of XX is checked; which value the field keeps otherwise is left open.
    Assert.NotEqual("XX", Sum.LastSavedBy)
    ' The custom entry "Rev|B" becomes property Rev with value B.
    Assert.Equal("B", Sum.CustomPropertyTable("Rev"))
  End Sub

  ''' <summary>
  ''' Answers the next modal file dialog (Mono's own window) with the files given, as typing them
  ''' and pressing Open does: a timer of the same thread fills its file name box and clicks Open.
  ''' The dialog opens in the files' folder (Mono's setting of the last one), not in a crowded one.
  ''' </summary>
  Private Shared Function AnswerFileDialog(ParamArray Files() As String) As Timer
    Drawing.DialogFolder(Path.GetDirectoryName(Files(0)))
    ' With System.Windows.Forms imported, this is the forms Timer. Its ticks run on this thread's
    ' message loop, which the modal dialog keeps pumping.
    Dim Tmr As New Timer With {.Interval = 100}
    AddHandler Tmr.Tick, Sub()
                           ' The open forms are copied to a list, because clicking Open closes a
                           ' form while the loop runs.
                           For Each Frm As Form In Application.OpenForms.Cast(Of Form).ToList
                             If Not Frm.Visible OrElse Not Frm.IsHandleCreated Then Continue For
                             ' A form seen for the first time is only marked. It is handled at
                             ' least one interval later, once the dialog has laid out its
                             ' controls.
                             If Frm.Tag IsNot "seen" Then Frm.Tag = "seen" : Continue For
                             Dim All As List(Of Control) = Drawing.AllControls(Frm)
                             ' The file-name box is the editable DropDown combo. The Open button
                             ' is matched with its mnemonic "&" removed, so "&Open" matches.
                             Dim Box As ComboBox = All.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                             Dim Btn As Button = All.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Open")
                             ' Forms without both controls, such as the editor form itself, are
                             ' passed over and looked at again on later ticks.
                             If Box Is Nothing OrElse Btn Is Nothing Then Continue For
                             ' The timer stops before the click, so it cannot act again while the
                             ' dialog closes.
                             Tmr.Stop()
                             ' Each path is put in quotes and the paths are separated by spaces,
                             ' the form several files take in the name box.
                             Box.Text = String.Join(" ", Files.Select(Function(f) """" & f & """"))
                             Btn.PerformClick()
                             Exit For
                           Next
                         End Sub
    Tmr.Start()
    ' The caller disposes the returned timer, here through Using, once the dialog has returned.
    Return Tmr
  End Function

  ''' <summary>DwgEdtMul: the picked drawings' entities fill the grids; an edited text is saved back into its drawing.</summary>
  <Fact>
  Public Sub EdtMulSavesEditedText()
    Dim Dir As String = Folder("editor")
    Dim One As String = Path.Combine(Dir, "e1.dwg"), Two As String = Path.Combine(Dir, "e2.dwg")
    ' Each drawing gets one text and one line, moved into a folder of its own.
    File.Move(SaveDrawing("e1.dwg", Sub(Db, Tr) AddText(Db, Tr, "FIRST")), One)
    File.Move(SaveDrawing("e2.dwg", Sub(Db, Tr) AddText(Db, Tr, "SECOND")), Two)
    Dim Dwg As New Drawing
    Using Frm As New DwgEditor
      Fire(Frm, "MainForm_Load")
      Using AnswerFileDialog(One, Two)
        ' The handler blocks in the modal dialog until the timer answers it with both paths.
        Fire(Frm, "FilOpn_Click")
      End Using
      Dim Txt As DataGridView = Fld(Of DataGridView)(Frm, "TxtGrd")
      ' Two text rows and two line rows: one of each per picked drawing.
      Assert.Equal(2, Txt.RowCount)
      Assert.Equal(2, Fld(Of DataGridView)(Frm, "LinGrd").RowCount)
      ' The row is found by the value of its cell, not by column index, so column order does not
      ' matter.
      Dim Row As DataGridViewRow = Txt.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) CStr(c.Value) = "SECOND"))
      Dim Cel As DataGridViewCell = Row.Cells.Cast(Of DataGridViewCell).First(Function(c) CStr(c.Value) = "SECOND")
      Cel.Value = "CHANGED"
      ' The edit handler is called with the grid as sender and the cell's coordinates, as a
      ' finished edit reports it.
      Fire(Frm, "CellEndEdit", {Txt, New DataGridViewCellEventArgs(Cel.ColumnIndex, Row.Index)})
      ' The save writes the changed text back into e2.dwg.
      Fire(Frm, "FilSav_Click")
    End Using
    Using Db As Database = ReadSide(Two), Tr As Transaction = Db.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForRead)
      ' Single also shows that the save added no second text.
      Assert.Equal("CHANGED", Ms.Cast(Of ObjectId).Select(Function(i) Tr.GetObject(i, OpenMode.ForRead)).OfType(Of DBText).Single.TextString)
    End Using
  End Sub

  ''' <summary>DwgEdtMul: Copy, Paste and Cut of the bar work on the grid of the current tab (Lines) and mark the rows they change as edited.</summary>
  <Fact>
  Public Sub EdtMulCopiesPastesAndCutsCells()
    Dim Dwg As New Drawing
    ' The clipboard is cleared so the check after Cut sees only what Cut put there.
    Clipboard.Clear()
    Drawing.WithDialog(Sub() CadApp.ShowModalDialog(New DwgEditor),
                       Sub(Dlg)
                         ' Tab 4 is the Lines page, whose grid the bar's buttons must act on.
                         Fld(Of TabControl)(Dlg, "TabCon").SelectedIndex = 4
                         Dim Grd As DataGridView = Fld(Of DataGridView)(Dlg, "LinGrd")
                         ' Columns 1 and 2 hold the end points and column 4 the layer; column 0 is
                         ' where the edit mark goes.
                         Grd.Rows.Add("", "0,0,0", "1,0,0", "0", "Walls", "")
                         Grd.Rows.Add("", "0,1,0", "1,1,0", "0", "Doors", "")
                         Dim Prs = Sub(Nam As String, Col As Integer, Row As Integer)
                                     Grd.CurrentCell = Grd(Col, Row)
                                     Fld(Of ToolStripButton)(Dlg, Nam).PerformClick()
                                   End Sub
                         ' Row 0's layer is copied and pasted into row 1's layer cell.
                         Prs("ClpCpy", 4, 0) : Prs("ClpPst", 4, 1)
                         Assert.Equal("Walls", Grd(4, 1).Value)
                         ' Only the pasted row gets the "*" mark in its first cell; copying leaves
                         ' row 0 unmarked.
                         Assert.Equal({Nothing, "*"}, {Grd(0, 0).Tag, Grd(0, 1).Tag})
                         ' Cut on row 0's second point clears the cell, puts its text on the
                         ' clipboard, marks the row and turns the cell red.
                         Prs("ClpCut", 2, 0)
                         Assert.Equal(Nothing, Grd(2, 0).Value)
                         Assert.Equal("1,0,0", Clipboard.GetText.Trim)
                         Assert.Equal("*", Grd(0, 0).Tag) : Assert.Equal(System.Drawing.Color.Red, Grd(2, 0).Style.ForeColor)
                         Dlg.Close()
                       End Sub)
  End Sub

  ''' <summary>DwgRenLyo: a scan lists the title block and its tags; each paper layout is renamed to the chosen tag's value.</summary>
  <Fact>
  Public Sub RenLyoRenamesLayoutFromTitleBlock()
    Dim Dwg As String = SaveDrawing("sheets.dwg", Sub(Db, Tr)
                                                   Dim Bt As BlockTable = Tr.GetObject(Db.BlockTableId, OpenMode.ForWrite)
                                                   Dim Blk As New BlockTableRecord With {.Name = "TITLE"}
                                                   Bt.Add(Blk) : Tr.AddNewlyCreatedDBObject(Blk, True)
                                                   ' Two tags, SHEET and DATE, give the scan something
                                                   ' to list and the rename a tag to choose.
                                                   Blk.AppendEntity(New AttributeDefinition(New Point3d(0, 0, 0), "X", "SHEET", "Sheet", ObjectId.Null))
                                                   Blk.AppendEntity(New AttributeDefinition(New Point3d(0, -2, 0), "Y", "DATE", "Date", ObjectId.Null))
                                                   Dim Ps As BlockTableRecord = Tr.GetObject(Bt(BlockTableRecord.PaperSpace), OpenMode.ForWrite)
                                                   ' The title block is inserted in paper space with
                                                   ' SHEET = A-101, the value the layout is to take.
                                                   SupExtBlockRec.AddInsert(Ps, Blk, Point3d.Origin, 1, 0, New Dictionary(Of String, String) From {{"SHEET", "A-101"}, {"DATE", "today"}})
                                                   Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForWrite)
                                                   Ms.AppendEntity(New Line(Point3d.Origin, New Point3d(1, 1, 0)))
                                                 End Sub)
    Dim Act As New Drawing
    Using Frm As New DwgRenLayouts
      Fire(Frm, "MainForm_Load")
      ' The drawing list lives inside a CtlDwgProc control; its PrcLst grid is reached through
      ' that control.
      Fld(Of DataGridView)(Fld(Of CtlDwgProc)(Frm, "DwgLst"), "PrcLst").Rows.Add(Dwg)
      ' The scan reads the listed drawing and fills the block and tag lists.
      Fire(Frm, "ScnDwg_Click")
      Dim Att As ComboBox = Fld(Of ComboBox)(Frm, "AttLst")
      Assert.Equal("TITLE", Fld(Of ComboBox)(Frm, "BlkLst").Text)
      ' The tags are sorted because only their set is checked, not their order.
      Assert.Equal({"DATE", "SHEET"}, Att.Items.Cast(Of String).OrderBy(Function(x) x).ToArray)
      Att.SelectedItem = "SHEET"
      Fld(Of CheckBox)(Frm, "DwgBak").Checked = False
      ' With no backup and no log, the drawing file is the only thing written.
      Fld(Of CheckBox)(Frm, "CreLog").Checked = False
      Fire(Frm, "Accept_Click")
    End Using
    Using Db As Database = ReadSide(Dwg), Tr As Transaction = Db.TransactionManager.StartTransaction
      Dim Lyd As DBDictionary = Tr.GetObject(Db.LayoutDictionaryId, OpenMode.ForRead)
      ' The paper layout is renamed to A-101, SHEET's value; Model keeps its name. Sorted: A-101,
      ' then Model.
      Assert.Equal({"A-101", "Model"}, Lyd.Cast(Of DBDictionaryEntry).Select(Function(e) CType(Tr.GetObject(e.Value, OpenMode.ForRead), Layout).LayoutName).OrderBy(Function(x) x).ToArray)
    End Using
  End Sub

  ''' <summary>DwgRenFil: each listed drawing is renamed from its properties by the template.</summary>
  <Fact>
  Public Sub RenFilRenamesDrawingsFromProperties()
    Dim Dir As String = Folder("rename")
    For Each Pair As String() In {New String() {"d1.dwg", "Plan"}, New String() {"d2.dwg", "Section"}}
      Using Db As New Database(True, True)
        ' Each drawing carries a title and revision B for the template to read.
        Db.SummaryInfo = New DatabaseSummaryInfoBuilder With {.Title = Pair(1), .RevisionNumber = "B"}.ToDatabaseSummaryInfo
        Db.SaveAs(Path.Combine(Dir, Pair(0)), DwgVersion.Current)
      End Using
    Next
    Dim Act As New Drawing
    Using Frm As New DwgRenFiles
      Fire(Frm, "MainForm_Load")
      Dim Grd As DataGridView = Fld(Of DataGridView)(Fld(Of CtlDwgProc)(Frm, "DwgLst"), "PrcLst")
      ' A listed file that is no drawing is passed over, by the scan and the run; a block picked before a scan lists no tags.
      Dim Bad As String = Temp("renbad.dwg")
      File.WriteAllText(Bad, "not a drawing")
      Grd.Rows.Add(Bad)
      Grd.Rows.Add(Path.Combine(Dir, "d1.dwg"))
      Grd.Rows.Add(Path.Combine(Dir, "d2.dwg"))
      ' A block is chosen before any scan, while the block list holds nothing to list tags from.
      Fld(Of ComboBox)(Frm, "BlkLst").SelectedIndex = 0
      Fire(Frm, "ScnDwg_Click")
      Fld(Of RadioButton)(Frm, "OptPrp").Checked = True
      Fld(Of RadioButton)(Frm, "TarRen").Checked = True
      ' Bracketed names are replaced by properties: Plan and B give "Plan-B", and the extension is
      ' kept.
      Fld(Of TextBox)(Frm, "PrpTxt").Text = "[Title]-[Revision]"
      Fire(Frm, "Accept_Click")
    End Using
    ' The broken file sits in the scratch folder, not in Dir, so only the two renamed drawings can
    ' appear here.
    Assert.Equal({"Plan-B.dwg", "Section-B.dwg"}, Directory.GetFiles(Dir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(x) x).ToArray)
  End Sub

  ''' <summary>DwgQueImp: only the objects of the checked types (and above the lower limit), inside the boundary object picked, come from the listed drawing into model space, an insert with its block.</summary>
  <Fact>
  Public Sub QueImpBringsOnlyCheckedTypes()
    Dim Src As String = SaveDrawing("query.dwg", Sub(Db, Tr)
                                                  Dim Ms As BlockTableRecord = Tr.GetObject(Db.CurrentSpaceId, OpenMode.ForWrite)
                                                  ' Inside the boundary at elevation 5: this line
                                                  ' qualifies.
                                                  Ms.AppendEntity(New Line(New Point3d(0, 0, 5), New Point3d(9, 9, 5)))
                                                  ' Same place but elevation -5, below the lower limit
                                                  ' of 0, so it must stay out.
                                                  Ms.AppendEntity(New Line(New Point3d(0, 0, -5), New Point3d(9, 9, -5)))
                                                  ' At X 200, outside the boundary square, so it must
                                                  ' stay out.
                                                  Ms.AppendEntity(New Line(New Point3d(200, 200, 5), New Point3d(209, 209, 5)))
                                                  ' Inside the boundary, but Circle is left unchecked.
                                                  Ms.AppendEntity(New Circle(New Point3d(3, 3, 5), Vector3d.ZAxis, 1))
                                                  Dim Valve As New BlockTableRecord With {.Name = "VALVE"}
                                                  CType(Tr.GetObject(Db.BlockTableId, OpenMode.ForWrite), BlockTable).Add(Valve) : Tr.AddNewlyCreatedDBObject(Valve, True)
                                                  Valve.AppendEntity(New Line(New Point3d(0, 0, 0), New Point3d(1, 0, 0)))
                                                  ' The insert sits inside at elevation 5, so VALVE's
                                                  ' definition must come along with it.
                                                  Ms.AppendEntity(New BlockReference(New Point3d(2, 2, 5), Valve.ObjectId))
                                                End Sub)
    Dim Dwg As New Drawing
    Dim Bnd As New Polyline With {.Closed = True}
    ' The boundary is a closed square from -50 to 50 in X and Y.
    For Each Xy As Point2d In {New Point2d(-50, -50), New Point2d(50, -50), New Point2d(50, 50), New Point2d(-50, 50)}
      Bnd.AddVertexAt(Bnd.NumberOfVertices, Xy, 0, 0, 0)
    Next
    Dim BndId As ObjectId = Drawing.Add(Dwg, Bnd)
    Using Frm As New DwgQuery
      ' Show creates the form's window before the limit type is changed.
      Frm.Show()
      ' Setting the limit type to Object makes the form prompt for an object. The boundary's
      ' handle, followed by a line feed, is fed as the answer.
      Drawing.Feed(BndId.Handle.ToString & vbLf, Sub() Fld(Of ComboBox)(Frm, "LimTyp").Text = "Object")
      Fld(Of DataGridView)(Frm, "PrcGrd").Rows.Add(Src)
      Fld(Of CheckBox)(Frm, "ObjRes").Checked = True
      Dim Lst As CheckedListBox = Fld(Of CheckedListBox)(Frm, "ObjLst")
      For I As Integer = 0 To Lst.Items.Count - 1
        ' Line and BlockReference are checked; every other type is cleared.
        Lst.SetItemChecked(I, {"Line", "BlockReference"}.Contains(CStr(Lst.Items(I))))
      Next
      Fld(Of TextBox)(Frm, "ElvMin").Text = "0"
      Fire(Frm, "Accept_Click")
    End Using
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      Dim Ms As BlockTableRecord = Tr.GetObject(Dwg.Doc.Database.CurrentSpaceId, OpenMode.ForRead)
      Dim Ents = Ms.Cast(Of ObjectId).Select(Function(i) CType(Tr.GetObject(i, OpenMode.ForRead), Entity)).ToList
      Assert.Equal(2, Ents.OfType(Of Line).Count)
      ' The last line in model space is the imported one at elevation 5, not the one at -5.
      Assert.Equal(5.0, Ents.OfType(Of Line).Last.StartPoint.Z)
      Assert.Equal(1, Ents.OfType(Of Circle).Count)
      ' The insert points to the active drawing's own VALVE record, which shows the block was
      ' brought in with it.
      Assert.Equal(CType(Tr.GetObject(Dwg.Doc.Database.BlockTableId, OpenMode.ForRead), BlockTable)("VALVE"), Ents.OfType(Of BlockReference).Single.BlockTableRecord)
    End Using
  End Sub

  ''' <summary>DwgPusObj: a checked layer of the active drawing is copied into each listed drawing, the others not.</summary>
  <Fact>
  Public Sub PusObjCopiesCheckedLayer()
    Dim Trg As String = SaveDrawing("target.dwg", Sub(Db, Tr) AddText(Db, Tr, "TARGET"))
    Dim Dwg As New Drawing
    Using Tr As Transaction = Dwg.Doc.Database.TransactionManager.StartTransaction
      AddLayer(Dwg.Doc.Database, Tr, "Walls")
      AddLayer(Dwg.Doc.Database, Tr, "Doors")
      Tr.Commit()
    End Using
    Using Frm As New DwgPushObjs
      Fire(Frm, "MainForm_Load")
      Dim Tre As TreeView = Fld(Of TreeView)(Frm, "ObjTre")
      ' Nodes("LayTop") looks the layer branch up by its key.
      Dim Lay As TreeNode = Tre.Nodes("LayTop")
      ' Only Walls is checked, so Doors must not reach the target.
      Lay.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Walls").Checked = True
      Fld(Of DataGridView)(Fld(Of CtlDwgProc)(Frm, "DwgLst"), "PrcLst").Rows.Add(Trg)
      ' No backup, so the target file is the only thing written.
      Fld(Of CheckBox)(Frm, "DwgBak").Checked = False
      ' The handler runs the push over every listed drawing before returning.
      Fire(Frm, "StartStop_Click")
    End Using
    Using Db As Database = ReadSide(Trg), Tr As Transaction = Db.TransactionManager.StartTransaction
      Dim Lt As LayerTable = Tr.GetObject(Db.LayerTableId, OpenMode.ForRead)
      Assert.True(Lt.Has("Walls"))
      ' Doors was not checked and stays out of the target.
      Assert.False(Lt.Has("Doors"))
    End Using
  End Sub
End Class
