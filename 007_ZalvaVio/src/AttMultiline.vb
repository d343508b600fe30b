' A form that switches chosen attribute definitions between single-line and multiline text, then
' rebuilds the matching attribute references in every insert so they follow the new definitions.
' Picking blocks in BlkLst, whether by list, select-all or drawing pick, fills SngLst with
' single-line tags and MulLst with multiline tags. Each entry has the form "Block|Tag". Accept
' edits the definitions first and the inserts second, both in one transaction, so the new
' references take the converted definition state. The width box is restored from the registry on
' load and saved on close.
Imports BR = Teigha.BoundaryRepresentation
Imports Bricscad.ApplicationServices
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Bricscad.Runtime
Imports TDS = Teigha.DatabaseServices
Imports DLM = DotNetSupp.GenPolyline
Imports DMX = DotNetSupp.GenMath
Imports ENT = ZalvaVio.EntInfo
Imports REG = DotNetSupp.GenRegistry
Imports DotNetSupp.GenForms
Public Class AttMultiline
    ''' <summary>
    ''' Used both as the registry subkey for the saved width and as the help topic key.
    ''' </summary>
    Dim ObjKey As String = "AttCnvMul"
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        If BlkLst.SelectedItems.Count > 0 Then
            ' Val stops at the first non-numeric character and uses "." as the decimal sign, so
            ' "abc" gives a width of 0.
            Dim Wid As Double = Val(WidVal.Text)
            Dim MyDb As Database = Application.DocumentManager.MdiActiveDocument.Database
            Using MyTrs As Transaction = MyDb.TransactionManager.StartTransaction()
                Dim MyBlk As BlockTable = CType(MyDb.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                'Prepare Definitions
                For Each BlkId As ObjectId In MyBlk
                    Dim BlkDef As BlockTableRecord = CType(MyTrs.GetObject(BlkId, OpenMode.ForWrite), BlockTableRecord)
                    ' Layouts are skipped here; this pass only edits block definitions.
                    If Not BlkDef.IsLayout Then
                        If BlkLst.SelectedItems.Contains(BlkDef.Name) Then
                            For Each AttId As ObjectId In BlkDef
                                Dim AttEnt As Entity = CType(MyTrs.GetObject(AttId, OpenMode.ForWrite), Entity)
                                If TypeOf AttEnt Is AttributeDefinition Then
                                    Dim AttDef As AttributeDefinition = CType(AttEnt, AttributeDefinition)
                                    ' Builds the same key as the list entries, e.g. block "DOOR"
                                    ' with tag "NUM" gives "DOOR|NUM".
                                    Dim Ent As String = BlkDef.Name & "|" & AttDef.Tag
                                    ' Only the opposite conversion applies: a single-line tag
                                    ' listed in MulLst, or a multiline tag listed in SngLst, is
                                    ' left alone.
                                    If Not AttDef.IsMTextAttributeDefinition Then
                                        If SngLst.SelectedItems.Contains(Ent) Then
                                            AttDef.IsMTextAttributeDefinition = True
                                            ' Builds the MText from the definition's current text
                                            ' properties. The width is then set on that MText and
                                            ' assigned back, so the definition keeps it.
                                            AttDef.UpdateMTextAttributeDefinition()
                                            Dim MTxt As MText = AttDef.MTextAttributeDefinition
                                            MTxt.Width = Wid
                                            AttDef.MTextAttributeDefinition = MTxt
                                        End If
                                    Else
                                        If MulLst.SelectedItems.Contains(Ent) Then
                                            AttDef.IsMTextAttributeDefinition = False
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
                'Prepare Inserts/Block Declares
                For Each BlkId As ObjectId In MyBlk
                    ' This second pass walks only layouts, so the only inserts handled are those
                    ' placed directly in model or paper space.
                    Dim BlkDef As BlockTableRecord = CType(MyTrs.GetObject(BlkId, OpenMode.ForRead, False), BlockTableRecord)
                    If BlkDef.IsLayout Then
                        For Each EntId As ObjectId In BlkDef
                            Using MyEnt As Entity = CType(MyTrs.GetObject(EntId, OpenMode.ForRead), Entity)
                                If TypeOf MyEnt Is BlockReference Then
                                    Dim BlkRef As BlockReference = CType(MyEnt, BlockReference)
                                    If BlkLst.SelectedItems.Contains(BlkRef.Name) Then
                                        Dim BtrDef As BlockTableRecord = CType(MyTrs.GetObject(BlkRef.BlockTableRecord, OpenMode.ForRead, False), BlockTableRecord)
                                        ' Maps tag to current value for the attributes about to be
                                        ' rebuilt, so user-entered values survive the rebuild.
                                        Dim DefKey As New Dictionary(Of String, String)
                                        For Each AtrId As ObjectId In BlkRef.AttributeCollection
                                            If Not AtrId.IsErased Then
                                                Dim AtrRef As AttributeReference = CType(AtrId.GetObject(OpenMode.ForRead), AttributeReference)
                                                Dim Ent As String = BtrDef.Name & "|" & AtrRef.Tag
                                                ' A tag selected in either list is rebuilt, even
                                                ' when its definition was not converted in the first
                                                ' pass.
                                                If SngLst.SelectedItems.Contains(Ent) Or MulLst.SelectedItems.Contains(Ent) Then
                                                    ' Add throws if one insert holds two attributes with
                                                    ' the same selected tag. The exception leaves the
                                                    ' transaction uncommitted, so no change is kept.
                                                    DefKey.Add(AtrRef.Tag, AtrRef.TextString)
                                                    AtrRef.UpgradeOpen()
                                                    AtrRef.Erase()
                                                End If
                                            End If
                                        Next
                                        ' Inserts with no selected attributes are never opened for
                                        ' write.
                                        If DefKey.Count > 0 Then
                                            BlkRef.UpgradeOpen()
                                            For Each KySet As KeyValuePair(Of String, String) In DefKey
                                                ' Every definition whose tag matches produces a new
                                                ' reference, so a tag defined twice yields two
                                                ' references.
                                                For Each DefId As ObjectId In BtrDef
                                                    Dim DefEnt As Entity = CType(MyTrs.GetObject(DefId, OpenMode.ForRead), Entity)
                                                    If TypeOf DefEnt Is AttributeDefinition Then
                                                        Dim AtrDef As AttributeDefinition = CType(DefEnt, AttributeDefinition)
                                                        If AtrDef.Tag = KySet.Key Then
                                                            Using AtrRef As New AttributeReference
                                                                AtrRef.SetDatabaseDefaults(MyDb)
                                                                ' Copies the definition's text settings, including
                                                                ' its now-changed multiline state, and places the
                                                                ' attribute by the insert's transform.
                                                                AtrRef.SetAttributeFromBlock(AtrDef, BlkRef.BlockTransform)
                                                                ' Puts back the value saved before erasing,
                                                                ' replacing the definition's default.
                                                                AtrRef.TextString = KySet.Value
                                                                BlkRef.AttributeCollection.AppendAttribute(AtrRef)
                                                                MyTrs.AddNewlyCreatedDBObject(AtrRef, True)
                                                            End Using
                                                        End If
                                                    End If
                                                Next
                                            Next
                                        End If
                                    End If
                                End If
                            End Using
                        Next
                    End If
                Next
                ' Nothing is written until this commit. The form closes only after a successful
                ' commit.
                MyTrs.Commit()
            End Using
            Me.Close()
        Else
            MsgBox("No Blocks Selected", vbExclamation + vbOKOnly + vbDefaultButton1, Me.Text)
        End If
    End Sub
    Private Sub BlkClr_Click(sender As Object, e As EventArgs) Handles BlkClr.Click
        SelectNone(BlkLst)
        ' Called directly so the tag lists are rebuilt to match the new block selection.
        BlkLst_SelectedIndexChanged(Nothing, Nothing)
    End Sub
    Private Sub BlkLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BlkLst.SelectedIndexChanged
        ' Clearing both lists also drops any tag selection the user made before.
        SngLst.Items.Clear()
        MulLst.Items.Clear()
        Dim MyDb As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using MyTrs As Transaction = MyDb.TransactionManager.StartTransaction()
            Dim MyBlk As BlockTable = CType(MyDb.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
            For Each Itm As String In BlkLst.SelectedItems
                ' Looks up each selected name in the block table; a name missing from the table
                ' raises an error here.
                Dim BlkDef As BlockTableRecord = CType(MyTrs.GetObject(MyBlk(Itm), OpenMode.ForRead), BlockTableRecord)
                For Each AttId As ObjectId In BlkDef
                    Dim AttEnt As Entity = CType(MyTrs.GetObject(AttId, OpenMode.ForRead), Entity)
                    If TypeOf AttEnt Is AttributeDefinition Then
                        Dim AttDef As AttributeDefinition = CType(AttEnt, AttributeDefinition)
                        Dim Txt As String = Itm & "|" & AttDef.Tag
                        If Not AttDef.IsMTextAttributeDefinition Then
                            ' Prevents a duplicate entry when one block defines the same tag more
                            ' than once.
                            If Not SngLst.Items.Contains(Txt) Then
                                SngLst.Items.Add(Txt)
                            End If
                        Else
                            If Not MulLst.Items.Contains(Txt) Then
                                MulLst.Items.Add(Txt)
                            End If
                        End If
                    End If
                Next
            Next
        End Using
    End Sub
    Private Sub BlkPik_Click(sender As Object, e As EventArgs) Handles BlkPik.Click
        ' The form is hidden so the user can select inserts in the drawing, then shown again at
        ' the end.
        Me.Hide()
        ' Filter on DXF group code 0 (entity type) equal to "INSERT", so only block inserts can be
        ' picked.
        Dim Typ(0) As Short : Typ(0) = 0S
        Dim Val(0) As String : Val(0) = "INSERT"
        Dim Lst As List(Of Long) = PmtGetSelection("DS> Select Inserts ...", Typ, Val)
        If Lst.Count > 0 Then
            Dim I As New GenTypeDef.DsInsertX
            Dim Ism As New List(Of String)
            For Each Itm As Long In Lst
                Dim AttVal As Dictionary(Of String, String) = Nothing
                If InsertGetX(Itm, I, AttVal) Then
                    ' Collects each block name once, however many of its inserts were picked.
                    If Not Ism.Contains(I.BlkNam) Then
                        Ism.Add(I.BlkNam)
                    End If
                End If
            Next
            If Ism.Count > 0 Then
                For Each Itm As String In Ism
                    ' Names not present in BlkLst are skipped; found names are added to the
                    ' current selection rather than replacing it.
                    If BlkLst.Items.IndexOf(Itm) >= 0 Then BlkLst.SetSelected(BlkLst.Items.IndexOf(Itm), True)
                Next
            End If
        End If
        Me.Show()
    End Sub
    Private Sub BlkSel_Click(sender As Object, e As EventArgs) Handles BlkSel.Click
        SelectAll(BlkLst)
        BlkLst_SelectedIndexChanged(Nothing, Nothing)
    End Sub
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
    Private Sub MainForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including Cancel, so the last width typed is always kept.
        Call REG.RegPutValue("ZalvaVio", ObjKey, "WidVal", WidVal.Text)
    End Sub
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
        ' Falls back to "10.0" when no width has been saved yet.
        WidVal.Text = REG.RegGetValue("ZalvaVio", ObjKey, "WidVal", "10.0")
        BlkLst.Items.AddRange(BlockListX(False, False).ToArray)
    End Sub
    Private Sub MulSel_Click(sender As Object, e As EventArgs) Handles MulSel.Click
        SelectAll(MulLst)
    End Sub
    Private Sub MulClr_Click(sender As Object, e As EventArgs) Handles MulClr.Click
        SelectNone(MulLst)
    End Sub
    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        Call SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub
    Private Sub SngClr_Click(sender As Object, e As EventArgs) Handles SngClr.Click
        SelectNone(SngLst)
    End Sub
    Private Sub SngSel_Click(sender As Object, e As EventArgs) Handles SngSel.Click
        SelectAll(SngLst)
    End Sub
    Private Sub WidPik_Click(sender As Object, e As EventArgs) Handles WidPik.Click
        Dim Wid As Double = Val(WidVal.Text)
        ' Writes the picked distance with the invariant culture so Val, which only reads "." as
        ' decimal sign, parses it back correctly.
        If PmtGetDistance("DS> Horizontal Distance: ", Nothing, Wid, False) Then WidVal.Text = Wid.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Sub
End Class
