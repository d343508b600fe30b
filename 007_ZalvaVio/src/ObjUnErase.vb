' Lists the erased entities of every layout in the active drawing in a grid and restores the ones
' the user checks. ObjScn_Click walks each layout block, including erased records, and adds one
' row per erased entity with its handle, type, layout, layer, colour and extents. ObjUne_Click
' reads the handles back from column 1, unerases each checked entity and, unless the layer box
' holds <ObjectLayer>, moves it to the chosen layer. The grid is the only state the two handlers
' share, so a scan must run before anything can be restored.
Option Explicit On
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports Bricscad.Runtime
Imports Bricscad.ApplicationServices
Imports ZalvaVio.SupExtEditor
Imports ZalvaVio.GenOther
Imports DotNetSupp.GenSystem
Imports DotNetSupp.StdPrompt
Imports System.Windows.Forms

Public Class ObjUnErase
    ''' <summary>
    ''' Help key passed to ShowHelp by ShoHlp_Click.
    ''' </summary>
    Private ObjKey As String = "ObjUndDel"

    ''' <summary>
    ''' Column 0 is the check box that ObjUne_Click reads to decide which rows to restore.
    ''' </summary>
    Private Sub SelAll_Click(sender As System.Object, e As System.EventArgs) Handles SelAll.Click
        For idx As Int16 = 0 To ResGrd.RowCount - 1
            ResGrd.Item(0, idx).Value = True
        Next
    End Sub
    Private Sub ClrAll_Click(sender As System.Object, e As System.EventArgs) Handles ClrAll.Click
        For idx As Int16 = 0 To ResGrd.RowCount - 1
            ResGrd.Item(0, idx).Value = False
        Next
    End Sub
    Private Sub ObjScn_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles ObjScn.Click
        Dim AcadObjId As ObjectId
        Dim ErsTyp As String
        Dim ObjLay As String
        Dim ErsLay As String
        Dim ErsHdL As Long
        Dim ErsObj As Entity
        Dim ObjCol As String
        Dim ObjExt As String
        ' Clearing first keeps a rescan from listing the same entity twice.
        ResGrd.Rows.Clear()
        ' DoEvents lets the wait cursor appear before the scan holds the UI thread.
        Me.Cursor = Cursors.WaitCursor : DoEvents()
        With Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            Using Trans As Transaction = .TransactionManager.StartTransaction()
                Using LayOutTab As BlockTable = CType(.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                    For Each AcadObjId In CType(LayOutTab, SymbolTable)
                        Using LayOutRec As BlockTableRecord = CType(Trans.GetObject(AcadObjId, _
                                OpenMode.ForRead), BlockTableRecord)
                            ' Only layout blocks are scanned, so erased entities inside ordinary
                            ' block definitions are not listed.
                            If LayOutRec.IsLayout Then
                                ErsLay = CType(Trans.GetObject(LayOutRec.LayoutId, _
                                        OpenMode.ForRead), Layout).LayoutName
                                For Each EntId As ObjectId In LayOutRec.IncludingErased()
                                    ' The third argument allows an erased entity to be opened,
                                    ' which are exactly the entities this scan is looking for.
                                    ErsObj = CType(Trans.GetObject(EntId, _
                                        OpenMode.ForRead, True), Entity)
                                    If ErsObj.IsErased Then
                                        ErsTyp = ErsObj.GetType().Name
                                        ' The handle is stored as a Long in column 1 so
                                        ' ObjUne_Click can rebuild a Handle from it.
                                        ErsHdL = CType(ErsObj.Handle.Value.ToString, Long)
                                        ObjLay = ErsObj.Layer
                                        ObjCol = ErsObj.Color.ColorNameForDisplay
                                        Try
                                        ' Entities whose extents cannot be computed throw here;
                                        ' they get an empty extents cell instead of stopping the
                                        ' scan.
                                        ObjExt = ErsObj.GeometricExtents.MinPoint.ToString & " " &
                                            ErsObj.GeometricExtents.MaxPoint.ToString
                                        Catch ex As System.Exception
                                            ObjExt = ""
                                        End Try
                                        ' Rows start checked, so Unerase restores everything
                                        ' unless the user clears some rows.
                                        ResGrd.Rows.Add(New Object() {True, ErsHdL, ErsTyp, ErsLay, ObjLay, ObjCol, ObjExt})
                                    End If
                                Next
                            End If
                        End Using
                    Next
                End Using
            End Using
        End With
        Me.Cursor = Cursors.Default : DoEvents()
        If ResGrd.RowCount = 0 Then MsgBox("No Erased Object Found", MsgBoxStyle.Exclamation, Me.Text)
    End Sub
    Private Sub ShoHlp_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub
    Private Sub ObjUne_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles ObjUne.Click
        Dim TgtHdL As Long
        Dim ErsObj As Entity
        Dim ErsObjId As ObjectId
        Me.Cursor = Cursors.WaitCursor : DoEvents()
        ' <ObjectLayer> means each entity keeps its own layer; any other name goes to
        ' LayerCheckAddX before the transaction opens, ahead of any entity being put on that
        ' layer.
        If ResLay.Text <> "<ObjectLayer>" Then LayerCheckAddX(ResLay.Text)
        With Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            Using Trans As Transaction = .TransactionManager.StartTransaction()
                ResGrd.SuspendLayout()
                ' Walking from the last row down lets RemoveAt delete restored rows without
                ' shifting the indices still to be visited.
                For idx As Int16 = CShort(ResGrd.RowCount - 1) To 0 _
                    Step -1
                    If ResGrd.Item(0, idx).Value = True Then
                        TgtHdL = CType(ResGrd.Item(1, idx).Value, Long)
                        Try
                            ErsObjId = .GetObjectId(False, New Handle(TgtHdL), 0)
                            ErsObj = CType(Trans.GetObject(ErsObjId, _
                                OpenMode.ForRead, True), Entity)
                            ' The entity was opened for read with erased entities allowed; it must
                            ' be upgraded to write before Erase(False) can clear its erased flag.
                            ErsObj.UpgradeOpen()
                            ErsObj.Erase(False)
                            If ResLay.Text <> "<ObjectLayer>" Then ErsObj.Layer = ResLay.Text
                            ResGrd.Rows.RemoveAt(idx)
                        Catch ex As System.Exception
                            ' A row whose handle no longer resolves or whose entity cannot be
                            ' restored stays in the grid, painted red.
                            For Col As Int16 = 0 To CShort(ResGrd.ColumnCount - 1)
                                ResGrd.Item(Col, idx).Style.ForeColor = Color.Red
                            Next
                        End Try
                    End If
                Next
                ResGrd.ResumeLayout()
                ' Commit runs once after all rows, so every restored entity and layer change is
                ' kept together.
                Trans.Commit()
            End Using
        End With
        ' Redraw runs after the commit so the display can refresh with the restored entities.
        Redraw(ActEdt, Nothing, 1)
        Me.Cursor = Cursors.Default : DoEvents()
    End Sub
End Class
