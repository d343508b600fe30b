Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

' Layout commands: LyoDelAll, LyoRecCnv, LyoVueCnv, and DisVueSel.
Public Module LyoCmdUtils

  ' LyoDelAll: deletes every paper-space layout of the drawing after a Yes; model space stays.
  Public Sub DeleteAll()
    Dim LyoLst As List(Of String) = SupExtEditor.LayoutList(SupExtEditor.ActEdt)
    ' LayoutList includes model space under the name "Model", so it is removed here with a
    ' case-insensitive match; only paper-space names remain to be counted, prompted for and
    ' deleted.
    LyoLst.RemoveAll(Function(Nam) String.Equals(Nam, "Model", StringComparison.OrdinalIgnoreCase))
    If LyoLst.Count = 0 Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> No Layouts to Delete !!!", True)
      Exit Sub
    End If
    Dim KeyOpt As New PromptKeywordOptions(vbLf & "DS> Delete " & LyoLst.Count & " Layout(s) ?")
    KeyOpt.Keywords.Add("Yes")
    KeyOpt.Keywords.Add("No")
    KeyOpt.Keywords.Default = "No"
    ' The prompt offers only Yes and No, with No as the default.
    Dim KeyRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(KeyOpt)
    ' Any reply other than the exact keyword Yes, including a cancelled prompt, leaves every
    ' layout in place.
    If KeyRes.Status <> PromptStatus.OK OrElse KeyRes.StringResult <> "Yes" Then Exit Sub
    For Each LyoNam As String In LyoLst
      SupExtEditor.LayoutDelete(SupExtEditor.ActEdt, LyoNam)
    Next
    ' The count reported is the number of names passed to LayoutDelete, taken from the list built
    ' before the prompt.
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & LyoLst.Count & " Layout(s) Deleted", True)
  End Sub

  ' DisVueSel: shows a named view picked by name; a view saved on a layout switches to it first.
  Public Sub ViewSelect()
    Dim VueNam As New List(Of String)
    ' This transaction only reads the names to show them. It is closed before the user is
    ' prompted, so no transaction stays open while waiting for input.
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim VueTbl As ViewTable = Tx.GetObject(SupExtDatabase.ActDbs.ViewTableId, OpenMode.ForRead)
      For Each VueId As ObjectId In VueTbl
        VueNam.Add(CType(Tx.GetObject(VueId, OpenMode.ForRead), ViewTableRecord).Name)
      Next
      Tx.Commit()
    End Using
    If VueNam.Count = 0 Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> No Named Views in Drawing !!!", True)
      Exit Sub
    End If
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Views: " & String.Join(", ", VueNam), True)
    Dim StrRes As PromptResult = SupExtEditor.ActEdt.GetString(vbLf & "DS> View Name:")
    If StrRes.Status <> PromptStatus.OK OrElse Not GenStrings.IsValid(StrRes.StringResult) Then Exit Sub
    ' Input is trimmed and compared ignoring case, so " plan " finds "Plan". SelNam keeps the
    ' table's own spelling, which is the key used for the lookup below.
    Dim SelNam As String = VueNam.FirstOrDefault(Function(Nam) String.Equals(Nam, StrRes.StringResult.Trim, StringComparison.OrdinalIgnoreCase))
    If SelNam Is Nothing Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> View [" & StrRes.StringResult & "] not Found !!!", True)
      Exit Sub
    End If
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      ' The table is opened again because the first transaction has ended.
      Dim VueTbl As ViewTable = Tx.GetObject(SupExtDatabase.ActDbs.ViewTableId, OpenMode.ForRead)
      Dim VueRec As ViewTableRecord = Tx.GetObject(VueTbl(SelNam), OpenMode.ForRead)
      ' A null Layout means the view was saved in model space. Otherwise the view's layout is made
      ' current before SetCurrentView, so the view is applied in the space it was saved in.
      If Not VueRec.Layout.IsNull Then
        LayoutManager.Current.CurrentLayout = CType(Tx.GetObject(VueRec.Layout, OpenMode.ForRead), Layout).LayoutName
      End If
      SupExtEditor.ActEdt.SetCurrentView(VueRec)
      Tx.Commit()
    End Using
  End Sub

  ' LyoRecCnv: turns the closed four-sided polylines selected (in paper space) into viewports of
  ' the same place and size; the polylines are erased.
  Public Sub RectConvert()
    Dim SelFlt As New SelectionFilter({New TypedValue(DxfCode.Start, "LWPOLYLINE")})
    Dim SelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(New PromptSelectionOptions With {.MessageForAdding = vbLf & "DS> Select Rectangles:"}, SelFlt)
    If SelRes.Status <> PromptStatus.OK Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Nothing Selected !!!", True)
      Exit Sub
    End If
    Dim CnvCnt As Integer = 0
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      For Each ObjId As ObjectId In SelRes.Value.GetObjectIds
        Dim RecPly As Polyline = Tx.GetObject(ObjId, OpenMode.ForWrite)
        ' Open polylines and closed ones with any other number of vertices are skipped without a
        ' message, and they are not counted.
        If Not RecPly.Closed OrElse RecPly.NumberOfVertices <> 4 Then Continue For
        ' GeometricExtents is the axis-aligned box of the polyline. Corners (0,0), (10,0), (10,5)
        ' and (0,5) give a center of (5,2.5), a width of 10 and a height of 5. A rotated
        ' four-sided shape becomes its upright bounding box.
        Dim RecExt As Extents3d = RecPly.GeometricExtents
        Dim NewVpt As New Viewport With {
          .CenterPoint = New Point3d((RecExt.MinPoint.X + RecExt.MaxPoint.X) / 2, (RecExt.MinPoint.Y + RecExt.MaxPoint.Y) / 2, 0),
          .Width = RecExt.MaxPoint.X - RecExt.MinPoint.X, .Height = RecExt.MaxPoint.Y - RecExt.MinPoint.Y, .Layer = RecPly.Layer}
        ' The viewport is added to the block that owns the polyline, so it lands in the same
        ' layout.
        Dim OwnBtr As BlockTableRecord = Tx.GetObject(RecPly.OwnerId, OpenMode.ForWrite)
        OwnBtr.AppendEntity(NewVpt)
        Tx.AddNewlyCreatedDBObject(NewVpt, True)
        ' On is set only after the viewport has been added to the database and the transaction,
        ' because the viewport has to belong to a database before On can be set.
        NewVpt.On = True
        RecPly.Erase()
        CnvCnt += 1
      Next
      Tx.Commit()
    End Using
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & CnvCnt & " Rectangle(s) Converted to Viewports", True)
  End Sub

  ' LyoVueCnv: makes a layout for every named model view, its viewport showing the view.
  Public Sub ViewConvert()
    ' The layout names are read once, before the loop. Layouts created in this loop are not added
    ' to the list.
    Dim LyoNam As List(Of String) = SupExtEditor.LayoutList(SupExtEditor.ActEdt)
    Dim NewCnt As Integer = 0
    Using Tx As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
      Dim VueTbl As ViewTable = Tx.GetObject(SupExtDatabase.ActDbs.ViewTableId, OpenMode.ForRead)
      For Each VueId As ObjectId In VueTbl
        Dim VueRec As ViewTableRecord = Tx.GetObject(VueId, OpenMode.ForRead)
        ' Views saved on a layout are skipped; only model-space views become layouts.
        If Not VueRec.Layout.IsNull Then Continue For
        ' A layout of the view's name is left as it is.
        If LyoNam.Contains(VueRec.Name, StringComparer.OrdinalIgnoreCase) Then
          SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> Layout [" & VueRec.Name & "] Exists !!!", True)
          Continue For
        End If
        Dim LyoId As ObjectId = LayoutManager.Current.CreateLayout(VueRec.Name)
        Dim NewLyo As Layout = Tx.GetObject(LyoId, OpenMode.ForRead)
        Dim PapBtr As BlockTableRecord = Tx.GetObject(NewLyo.BlockTableRecordId, OpenMode.ForWrite)
        ' The viewport's center sits at half its width and half its height, so its lower-left
        ' corner is at the paper origin. A view 40 wide and 30 high gives a center of (20,15).
        ' ViewHeight equals the viewport height, so the view is shown at 1:1.
        Dim NewVpt As New Viewport With {
          .CenterPoint = New Point3d(VueRec.Width / 2, VueRec.Height / 2, 0), .Width = VueRec.Width, .Height = VueRec.Height,
          .ViewCenter = VueRec.CenterPoint, .ViewHeight = VueRec.Height}
        PapBtr.AppendEntity(NewVpt)
        Tx.AddNewlyCreatedDBObject(NewVpt, True)
        NewVpt.On = True
        NewCnt += 1
      Next
      Tx.Commit()
    End Using
    SupExtEditor.EchoString(SupExtEditor.ActEdt, vbLf & "DS> " & NewCnt & " View(s) Converted to Layouts", True)
  End Sub

End Module
