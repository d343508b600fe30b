' Runs a regex find-and-replace dialog over text in a CAD drawing: block attributes with chosen
' tags, dimension override text, MText, single-line text and multileader text. ObjSel_Click picks
' the entities and collects their attribute tags into TagLst; Accept_Click then applies one
' pattern pair or a whole grid of pairs to every picked entity inside one transaction. The extents
' of each changed entity can be outlined with a closed polyline on the DEFPOINTS layer. OidCol
' carries the selection between those two handlers. The grid pairs go to a text file, and two
' check boxes go to the registry, so both come back the next time the form loads.
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Windows.Forms
Imports DotNetSupp

Public Class AnnFindReplace

    ''' <summary>
    ''' Filled only when a selection prompt returns OK, and read by Accept_Click; a cancelled prompt
    ''' keeps the earlier selection.
    ''' </summary>
    Dim OidCol As New List(Of ObjectId)   'Save of Selected Objects
    ''' <summary>
    ''' Used as the registry subkey for the check box settings and as the help topic key.
    ''' </summary>
    Dim ObjKey As String = "AnnFndRep" 'Key for Registry Save

    ''' <summary>
    ''' One pattern and replacement pair; Accept_Click applies the pairs in list order.
    ''' </summary>
    Private Structure FndRep
        Dim PatStr As String
        Dim RepStr As String
    End Structure

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        If OidCol.Count > 0 Then

            Dim BlkTab As BlockTable
            Dim BlkTraRec As BlockTableRecord

            ' FnRStr is a structure, so each Add stores a copy and the same variable can be
            ' refilled for the next pair.
            Dim FnRCol As New List(Of FndRep)
            Dim FnRStr As New FndRep
            ' Nothing converts to RegexOptions.None, so matching is case-sensitive unless IgnCas
            ' is checked.
            Dim RepOpt As RegexOptions = Nothing
            If IgnCas.Checked Then RepOpt = RegexOptions.IgnoreCase

            ' Holds the extents of each edited text that actually changed; only these can get
            ' outlines.
            Dim BasExt As New List(Of Extents3d)             'Save Base Overrides for Per Object Analysis

            If TabCon.SelectedIndex = 0 Then
                FnRStr.PatStr = SngPat.Text
                FnRStr.RepStr = SngRep.Text
                FnRCol.Add(FnRStr)
            Else
                ' The loop stops one row short of RowCount, so with RowCount 3 only rows 0 and 1
                ' become pairs, and with 0 or 1 rows it runs zero times; empty cells become empty
                ' strings.
                For Row As Integer = 0 To MulGrd.RowCount - 2
                    FnRStr.PatStr = If(CStr(MulGrd.Item(0, Row).Value), "")
                    FnRStr.RepStr = If(CStr(MulGrd.Item(1, Row).Value), "")
                    FnRCol.Add(FnRStr)
                Next
            End If

            Dim DBx As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            Using tr As Transaction = DBx.TransactionManager.StartTransaction

                ' The progress count matches OidCol and is bumped once per entity below, whatever
                ' its type.
                SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Processing: ", OidCol.Count)
                For Each ObjOid As ObjectId In OidCol
                    ' Each entity is opened for write and disposed at the end of its own
                    ' iteration, while the shared transaction keeps the edits until commit.
                    Using DBObjTst As Entity = tr.GetObject(ObjOid, OpenMode.ForWrite, False)

                        If TypeOf DBObjTst Is BlockReference Then
                            Dim BlkRef As BlockReference = DBObjTst

                            Dim BlkAttCol As AttributeCollection = BlkRef.AttributeCollection
                            Dim AttOid As ObjectId

                            ' The attribute collection yields ObjectIds, which are opened for
                            ' write through the running transaction.
                            For Each ATR As Object In BlkAttCol
                                AttOid = ATR
                                Dim AttRef As AttributeReference = AttOid.GetObject(OpenMode.ForWrite)

                                ' Attributes change only when their tag is selected in TagLst, so
                                ' with no tags selected a block stays as it is.
                                If TagLst.SelectedItems.Contains(AttRef.Tag) Then   'If Selected Tag

                                    Dim OldStr As String = AttRef.TextString
                                    ' Each pair runs on the output of the one before, so the pair
                                    ' A to B followed by B to C turns "A" into "C".
                                    For Each FnRStr In FnRCol
                                        AttRef.TextString = Regex.Replace(AttRef.TextString, FnRStr.PatStr, FnRStr.RepStr, RepOpt)
                                    Next FnRStr

                                    If AttRef.TextString <> OldStr Then
                                        BasExt.Add(AttRef.GeometricExtents)
                                    End If

                                End If

                            Next ATR

                            '================= Dimensions ====================================
                        ElseIf TypeOf DBObjTst Is Dimension Then
                            Dim DimObj As Dimension = DBObjTst
                            Dim OldStr As String = DimObj.DimensionText
                            ' Only override text that is not the plain measured-value marker "<>"
                            ' is rewritten, which leaves the measurement itself untouched.
                            If GenStrings.IsValid(OldStr) Then
                                If Not OldStr.Contains("<>") Then
                                    For Each FnRStr In FnRCol
                                        DimObj.DimensionText = Regex.Replace(DimObj.DimensionText, FnRStr.PatStr, FnRStr.RepStr, RepOpt)
                                    Next FnRStr
                                    If DimObj.DimensionText <> OldStr Then BasExt.Add(DimObj.GeometricExtents)
                                End If
                            End If
                            '================= Multi Text =====================================
                        ElseIf TypeOf DBObjTst Is MText Then
                            Dim MTx As MText = DBObjTst

                            Dim OldStr As String = MTx.Contents
                            For Each FnRStr In FnRCol
                                MTx.Contents = Regex.Replace(MTx.Contents, FnRStr.PatStr, FnRStr.RepStr, RepOpt)
                            Next FnRStr

                            If MTx.Contents <> OldStr Then BasExt.Add(MTx.GeometricExtents)

                            '================= Single Text =====================================
                        ElseIf TypeOf DBObjTst Is DBText Then
                            Dim SnlTx As DBText = DBObjTst

                            Dim OldStr As String = SnlTx.TextString
                            For Each FnRStr In FnRCol
                                SnlTx.TextString = Regex.Replace(SnlTx.TextString, FnRStr.PatStr, FnRStr.RepStr, RepOpt)
                            Next FnRStr

                            If SnlTx.TextString <> OldStr Then BasExt.Add(SnlTx.GeometricExtents)

                            '================= Multi Leader =====================================
                        ElseIf TypeOf DBObjTst Is MLeader Then
                            Dim MLdr As MLeader = DBObjTst
                            ' A leader with no MText content is skipped.
                            Dim MTx As MText = MLdr.MText
                            If MTx IsNot Nothing Then

                            Dim OldStr As String = MTx.Contents
                            For Each FnRStr In FnRCol
                                MTx.Contents = Regex.Replace(MTx.Contents, FnRStr.PatStr, FnRStr.RepStr, RepOpt)
                            Next FnRStr

                            If MTx.Contents <> OldStr Then BasExt.Add(MTx.GeometricExtents)
                            ' The edited MText is written back through the leader's MText property
                            ' so the leader takes the new contents.
                            MLdr.MText = MTx
                            End If

                            '=================================================
                        End If

                    End Using

                    SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
                Next ObjOid

                SupExtEditor.ProgressStop(SupExtEditor.ActEdt)

                ' Outline work starts only when at least one string changed; the layer is prepared
                ' here even if outlines are off.
                If BasExt.Count > 0 Then        'If There Are Changes Output To Check

                    Dim LyoIds As ObjectId
                    Dim LyoNam As String = "DEFPOINTS"

                    LyoIds = DBx.LayerTableId
                    Dim LyoTab As LayerTable = LyoIds.GetObject(OpenMode.ForRead)

                    ' If DEFPOINTS is missing, the layer table is upgraded to write and a new
                    ' layer with ACI colour 1 is added. If it exists, it gets the same colour and
                    ' is thawed, unlocked and turned on, so outlines drawn on it can be seen and
                    ' edited.
                    If LyoTab.Has(LyoNam) = False Then
                        LyoTab.UpgradeOpen()
                        Using LyoRec As LayerTableRecord = New LayerTableRecord
                            LyoRec.Name = LyoNam
                            LyoRec.Color = Color.FromColorIndex(ColorMethod.ByAci, 1)
                            LyoTab.Add(LyoRec)
                            tr.AddNewlyCreatedDBObject(LyoRec, True)
                        End Using
                    Else
                        Dim LyoRec As LayerTableRecord = tr.GetObject(LyoTab(LyoNam), OpenMode.ForWrite)
                        LyoRec.Color = Color.FromColorIndex(ColorMethod.ByAci, 1)
                        If LyoRec.IsFrozen Then LyoRec.IsFrozen = False
                        LyoRec.IsLocked = False
                        LyoRec.IsOff = False
                    End If

                    If OutChg.Checked = True Then

                        LyoIds = DBx.BlockTableId
                        BlkTab = LyoIds.GetObject(OpenMode.ForRead)

                        ' Outlines go into the current space, model or paper, which is opened for
                        ' write so entities can be appended.
                        BlkTraRec = tr.GetObject(DBx.CurrentSpaceId, OpenMode.ForWrite)

                        For Each ObjExt As Extents3d In BasExt

                            ' The rectangle is built in XY from the min and max points, and Z is
                            ' dropped; extents from (0,0) to (10,5) give vertices (0,0), (0,5),
                            ' (10,5), (10,0).
                            Using PolOut As Polyline = New Polyline(4)
                                PolOut.SetDatabaseDefaults(DBx)
                                PolOut.AddVertexAt(0, New Point2d(ObjExt.MinPoint.X, ObjExt.MinPoint.Y), 0.0, 0.0, 0.0)
                                PolOut.AddVertexAt(1, New Point2d(ObjExt.MinPoint.X, ObjExt.MaxPoint.Y), 0.0, 0.0, 0.0)
                                PolOut.AddVertexAt(2, New Point2d(ObjExt.MaxPoint.X, ObjExt.MaxPoint.Y), 0.0, 0.0, 0.0)
                                PolOut.AddVertexAt(3, New Point2d(ObjExt.MaxPoint.X, ObjExt.MinPoint.Y), 0.0, 0.0, 0.0)
                                PolOut.Closed = True
                                PolOut.Layer = LyoNam
                                ' ACI 256 is ByLayer, so the outline takes the DEFPOINTS colour
                                ' set above.
                                PolOut.Color = Color.FromColorIndex(ColorMethod.ByAci, 256)
                                BlkTraRec.AppendEntity(PolOut)
                                tr.AddNewlyCreatedDBObject(PolOut, True)
                            End Using
                        Next
                    End If

                End If

                ' Committing writes all text edits, the layer changes and the outlines together;
                ' without it, disposing the transaction would drop them all.
                tr.Commit()

            End Using

            'Save MultiText
            If MulGrd.RowCount > 1 Then

                Dim RplPth As String = My.Application.Info.DirectoryPath & "\Data\MtxReplace.dat"

                Using SW As StreamWriter = New StreamWriter(RplPth, False, System.Text.Encoding.Default)

                    For Row As Integer = 0 To MulGrd.RowCount - 2
                        SW.WriteLine(MulGrd.Item(0, Row).Value & "¦" & MulGrd.Item(1, Row).Value)
                    Next
                    SW.Close()
                End Using

            End If

            ' The form closes only after a run; with no selection the handler falls through to the
            ' warning.
            Me.Close()
            Exit Sub
        End If
        MsgBox("No Objects Selected !", MsgBoxStyle.Exclamation, Me.Text)
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        GenDataGrid.RowAdd(MulGrd)
    End Sub

    Private Sub CmdClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClr.Click
        MulGrd.Rows.Clear()
    End Sub

    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        GenDataGrid.RowDelete(MulGrd)
    End Sub

    ''' <summary>
    ''' Stores both check boxes under ObjKey, and MainForm_Load reads them back with defaults of off
    ''' for OutChg and on for IgnCas.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Save Settings
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "OutChg", OutChg.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IgnCas", IgnCas.Checked)

    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'If Active Dialog Box Skin is Dark
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) = True Then GenForms.SetDark(Me, AppSupport.AppUseBlu)

        'Some Initial Settings
        OutChg.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "OutChg", False))
        IgnCas.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IgnCas", True))

        'Load Multiple Text
        Dim RplPth As String = My.Application.Info.DirectoryPath & "\Data\MtxReplace.dat"
        ' Each stored line is split on ¦ and adds one grid row from its first two parts.
        If File.Exists(RplPth) Then

            Using SR As StreamReader = New StreamReader(RplPth, System.Text.Encoding.Default)

                While SR.Peek() >= 0
                    Dim SR1 As String = SR.ReadLine()
                    Dim SR2() As String = SR1.Split("¦"c)
                    MulGrd.Rows.Add(New Object() {SR2(0), SR2(1)})
                End While

                SR.Close()
            End Using

        End If

    End Sub

    Private Sub ObjSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjSel.Click

        ' The form is hidden while the user picks objects in the drawing and shown again at the
        ' end.
        Me.Hide()

        Dim TypVal(0) As TypedValue
        ' The comma-separated DXF start value lets the filter accept any of the five entity types
        ' in a single selection.
        TypVal.SetValue(New TypedValue(DxfCode.Start, "DIMENSION" & "," & "INSERT" & "," & "MTEXT" & "," & "TEXT" & "," & "MULTILEADER"), 0)

        Dim SelFlt As New Bricscad.EditorInput.SelectionFilter(TypVal)
        Dim SelRes As Bricscad.EditorInput.PromptSelectionResult = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor.GetSelection(SelFlt)

        If SelRes.Status = PromptStatus.OK Then
            OidCol = New List(Of ObjectId)(SelRes.Value.GetObjectIds)

            ' The tag list is rebuilt from the new selection, keeping each tag name once across
            ' all picked blocks.
            TagLst.Items.Clear()               'Initialize ListBox
            Using DBTrans As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction

                SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Evaluating: ", OidCol.Count)
                For Each ObjId As ObjectId In OidCol
                    Using OldEnt As Entity = DBTrans.GetObject(ObjId, OpenMode.ForRead, False)
                        If TypeOf OldEnt Is BlockReference Then
                            Dim BlkRef As BlockReference = OldEnt
                            Dim BlkAttCol As AttributeCollection = BlkRef.AttributeCollection
                            Dim AttOid As ObjectId

                            For Each ATR As Object In BlkAttCol
                                AttOid = ATR
                                Dim AttRef As AttributeReference = AttOid.GetObject(OpenMode.ForWrite)
                                If Not TagLst.Items.Contains(AttRef.Tag) Then
                                    TagLst.Items.Add(AttRef.Tag)
                                End If
                            Next

                        End If

                    End Using
                    SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
                Next

                SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
            End Using

            ' After a new selection every found tag is selected by default, so Accept edits all
            ' attributes unless the user narrows the list.
            If TagLst.Items.Count > 0 Then TagSel_Click(Nothing, Nothing)

        End If

        'Update Label
        ObjRes.Text = "(" & Format(OidCol.Count, "") & ") Objects Selected"

        'Enable Accept Button
        Accept.Enabled = OidCol.Count > 0

        Me.Show()

    End Sub

    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ' ObjKey also picks the help topic shown.
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub TagClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagClr.Click
        GenForms.SelectNone(TagLst)                        'Clear Selected Items
    End Sub

    Private Sub TagSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagSel.Click
        GenForms.SelectAll(TagLst)                       'Select All Items
    End Sub

    ''' <summary>
    ''' Shows what the single pair would do to the sample text; a bad pattern shows an error message
    ''' in the result box and does not raise an exception.
    ''' </summary>
    Private Sub TesRep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TesRep.Click
        Try
            ' The test follows the Ignore Case setting. It uses only the Single
            ' tab fields.
            TesRes.Text = Regex.Replace(TesSrc.Text, SngPat.Text, SngRep.Text, If(IgnCas.Checked, RegexOptions.IgnoreCase, RegexOptions.None))
        Catch ex As Exception
            TesRes.Text = "*** Error Parsing Replace ***"
        End Try
    End Sub
End Class
