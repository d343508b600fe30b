' Imports model space entities from a list of DWG files into the active drawing, keeping only
' those that pass optional type, layer, boundary and elevation filters. The grid PrcGrd holds the
' file paths, which the toolbar buttons add, remove, reorder or clear. LayScn fills the layer list
' from the files' layer tables, and LimTyp sets the boundary points BndPts and the BndAct flag.
' Accept then opens each file in turn, tests every model space entity and clones the survivors
' into the active model space. IsInit must stay True whenever LimTyp's text is set from code, so
' that no boundary prompt starts.
Imports System.IO
Imports System.Windows.Forms

Imports DotNetSupp
Imports Teigha.DatabaseServices

Public Class DwgQuery
    ''' <summary>
    ''' Boundary polygon vertices, filled by the LimTyp handler; Accept reads them only while BndAct
    ''' is True.
    ''' </summary>
    Private BndPts() As PointXYZ
    Private BndAct As Boolean = False
    ''' <summary>
    ''' Starts True so that setting LimTyp to "None" in the Load handler does not run the boundary
    ''' prompts.
    ''' </summary>
    Private IsInit As Boolean = True
    ''' <summary>
    ''' Key passed to ShowHelp to choose the help topic for this form.
    ''' </summary>
    Private ObjKey As String = "DwgQueImp"

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        ' An empty grid stops here with a message, before any transaction is opened.
        If Not PrcGrd.RowCount > 0 Then MsgBox("Nothing to do!", MsgBoxStyle.Exclamation, Text) : Exit Sub

        Dim ThsDwg As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database '      This Drawing
        Using ThsTrn As Transaction = ThsDwg.TransactionManager.StartTransaction '                                               open transaction
            ' Model space of the active drawing; it is the owner that every cloned entity is
            ' placed in.
            Dim ThsMsp As ObjectId = CType(ThsDwg.BlockTableId.GetObject(OpenMode.ForRead), SymbolTable)(BlockTableRecord.ModelSpace) '          open This MSpace

            For Ind = 0 To PrcGrd.RowCount - 1 '                                                                          loop through files

                Dim AddDwg As String = PrcGrd(0, Ind).Value '                                                             set add drawing

                ' Each source file is read into a separate database with no document, and that
                ' database is disposed at the end of its loop pass; FileShare.ReadWrite lets a
                ' file be read while another process has it open.
                Using AddDtb As New Database(False, False) '                                                              open New drawing
                    AddDtb.ReadDwgFile(AddDwg, FileShare.ReadWrite, False, Nothing)
                    Using AddTrn As Transaction = AddDtb.TransactionManager.StartTransaction '                            open transaction

                        ' WblockCloneObjects fills this map with source-to-clone id pairs; a new
                        ' map is made for each file.
                        Dim ObjIdMap As New IdMapping '                                                                       create a temporary map
                        Dim IdsToAdd As New ObjectIdCollection '                                                              create a collection of our entities to copy
                        ' loop through all the entities in Modelspace and add the ones that pass the filters to the collection
                        Dim AddMsp As BlockTableRecord = CType(AddTrn.GetObject(AddDtb.BlockTableId, OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForRead)
                        For Each ObjId As ObjectId In AddMsp
                            Dim Inc As Boolean = True '                                                               flag That we want To include the entity 
                            Dim P1, P2 As PointXYZ

                            ' The last argument forces entities on locked layers to open, so
                            ' locked layers are filtered the same as any other.
                            Dim Ent As Entity = CType(AddTrn.GetObject(ObjId, OpenMode.ForRead, False, True), Entity)

                            ' GeometricExtents throws for entities that have no extents; block
                            ' references and points then use their position as both corners.
                            Try
                                P1 = P3D2XYZ(Ent.GeometricExtents.MinPoint)
                                P2 = P3D2XYZ(Ent.GeometricExtents.MaxPoint)
                            Catch ex As Exception
                                If TypeOf Ent Is BlockReference Then
                                    Dim BlkRef As BlockReference = CType(Ent, BlockReference)
                                    P1 = P3D2XYZ(BlkRef.Position)
                                    P2 = P3D2XYZ(BlkRef.Position)
                                ElseIf TypeOf Ent Is DBPoint Then
                                    Dim DBPnt As DBPoint = CType(Ent, DBPoint)
                                    P1 = P3D2XYZ(DBPnt.Position)
                                    P2 = P3D2XYZ(DBPnt.Position)
                                Else
                                    ' Any other entity without extents has no position to test, so
                                    ' it is kept only when no boundary is active and both
                                    ' elevation fields fail IsValid.
                                    Inc = Not (BndAct OrElse IsValid(ElvMin.Text) OrElse IsValid(ElvMax.Text))
                                End If
                            End Try

                            ' The type filter compares the runtime class name, such as "Line" or
                            ' "Circle", with the checked items in ObjLst.
                            If Inc AndAlso ObjRes.Checked Then Inc = ObjLst.CheckedItems.Contains(Ent.GetType.Name)

                            If Inc AndAlso LayRes.Checked Then Inc = LayLst.CheckedItems.Contains(Ent.Layer)

                            ' Every point that PntBoxArrayX gives for P1 and P2 must lie inside
                            ' BndPts, and the loop stops at the first point outside. An entity
                            ' that crosses the boundary is therefore dropped, while a block
                            ' reference is judged only by its position.
                            If Inc AndAlso BndAct Then
                                Dim FndPnt As Boolean = True
                                For Each Pt As PointXYZ In PntBoxArrayX(P1, P2)
                                    FndPnt = PntInPolyX(Pt, New List(Of PointXYZ)(BndPts), False)
                                    If Not FndPnt Then Exit For
                                Next
                                Inc = FndPnt
                            End If

                            If Inc Then
                                ' The lowest Z is compared with the lower limit and the highest Z
                                ' with the upper limit. With ElvMin 10 and ElvMax 20, an entity
                                ' spanning Z 5 to 15 is dropped because 5 < 10.
                                If IsValid(ElvMin.Text) Then If P1.Z < CDbl(ElvMin.Text) Then Inc = False
                                If IsValid(ElvMax.Text) Then If P2.Z > CDbl(ElvMax.Text) Then Inc = False
                            End If

                            If Inc Then IdsToAdd.Add(ObjId) '                                                         add selected entities

                        Next

                        Try
                            ' Replace lets records such as layers or block definitions that share
                            ' a name with the active drawing's records be overwritten by the
                            ' source file's copies. An error is reported and the loop moves on to
                            ' the next file.
                            ThsDwg.WblockCloneObjects(IdsToAdd, ThsMsp, ObjIdMap, DuplicateRecordCloning.Replace, False) ' add all entities
                        Catch ex As Exception
                            EchoString(ActEdt(), "DS> Error Importing One or More Objects!", True)
                        End Try

                        AddTrn.Commit()

                    End Using
                End Using
            Next

            ' The active drawing's transaction spans all files and is committed only after the
            ' last one; the form closes afterwards.
            ThsTrn.Commit()
        End Using

        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub LayAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayAll.Click
        For Ind = 0 To LayLst.Items.Count - 1
            LayLst.SetItemChecked(Ind, True)
        Next
    End Sub

    Private Sub LayNon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayNon.Click
        For Ind = 0 To LayLst.Items.Count - 1
            LayLst.SetItemChecked(Ind, False)
        Next
    End Sub

    Private Sub LayRes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayRes.CheckedChanged
        ' The layer list and its three buttons are usable only while the layer restriction is
        ' checked.
        LayLst.Enabled = LayRes.Checked
        LayAll.Enabled = LayRes.Checked
        LayNon.Enabled = LayRes.Checked
        LayScn.Enabled = LayRes.Checked

        ' The list takes the form's background color when disabled, so it looks inactive.
        LayLst.BackColor = IIf(LayRes.Checked, SystemColors.Window, BackColor)
    End Sub

    Private Sub LayScn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayScn.Click
        Me.Cursor = Cursors.WaitCursor

        ' Progress advances one step per file, matching the grid's row count.
        ProgressInit(ActEdt(), "Evaluating Drawings", PrcGrd.RowCount)

        ' Each scan rebuilds the list from scratch. Layer "0" is skipped, a name already present
        ' from an earlier file is not added again, and new names start checked.
        LayLst.Items.Clear()

        For Ind = 0 To PrcGrd.RowCount - 1 ' loop through Cur Files
            Dim FilNam As String = PrcGrd.Rows(Ind).Cells(0).Value '                                                             get Fil path

            Using Dtb As New Database(False, False) '                                                                   open file
                Using Trn As Transaction = Dtb.TransactionManager.StartTransaction '                                    open transaction
                    Dtb.ReadDwgFile(FilNam, FileShare.ReadWrite, False, Nothing)
                    Using LyrTbl As LayerTable = CType(Dtb.LayerTableId.GetObject(OpenMode.ForRead), LayerTable)
                        For Each Lyr As ObjectId In LyrTbl
                            Using LtrRcd As LayerTableRecord = CType(Trn.GetObject(Lyr, OpenMode.ForRead), LayerTableRecord)
                                If LtrRcd.Name <> "0" AndAlso Not LayLst.Items.Contains(LtrRcd.Name) Then LayLst.Items.Add(LtrRcd.Name, True)
                            End Using
                        Next
                    End Using
                End Using
            End Using

            ProgressBump(ActEdt())
        Next

        ProgressStop(ActEdt())

        ' Sorting is switched on only after all names are added.
        LayLst.Sorted = True

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LimTyp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LimTyp.SelectedIndexChanged
        ' A change made while IsInit is True comes from code, not the user, so no prompt is shown.
        If IsInit Then Exit Sub

        BndAct = False

        ' The form is hidden so the user can pick points or objects in the drawing.
        Me.Hide()

        Select Case LimTyp.Text
            Case "Rectangle"
                BndAct = False
                Dim P1, P2 As PointXYZ
                ' Both picks must succeed; if either is cancelled, the empty branches leave BndAct
                ' False and the selector is reset below.
                If Not AcdApp.PmtGetPoint("DS> Pick Lower Left Corner: ", P2, P1, False, False) Then
                ElseIf Not AcdApp.PmtGetCorner("DS> Pick Upper Right Corner: ", P1, P2) Then
                Else
                    ' The boundary becomes the box points that PntBoxArrayX builds from the two
                    ' picked corners.
                    BndPts = PntBoxArrayX(P1, P2).ToArray
                    BndAct = True
                End If

            Case "Object"
                Dim Msg As String = "DS> Select Boundary Object: "
                Dim Dta As String = ObjPointsStr()

                Dim Obj As Long
                Dim Pnt As PointXYZ
                Dim Key As String = ""

                ' If selection is cancelled, BndAct stays False.
                If Not AcdApp.PmtGetObject(Msg, Obj, Pnt, Dta, Key) Then Exit Select

                BndPts = ObjPointsGetX(Obj, 0.0).ToArray

                ' An object that yields no points is rejected with a message instead of becoming
                ' an empty boundary.
                If BndPts.Length > 0 Then
                    BndAct = True
                Else
                    MsgBox("Invalid Selection", MsgBoxStyle.Exclamation, Text)
                End If

            Case "Viewport"
                ' The boundary is taken from the current window of the active editor.
                BndPts = ToPointXYZ(CurrWindow(ActEdt())).ToArray
                BndAct = True

        End Select

        ' IsInit is raised around the reset to "None" so the change event it raises exits at once;
        ' the flag is then cleared.
        If Not BndAct Then IsInit = True : LimTyp.Text = "None" : IsInit = False

        Me.Show()
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        If DarkTheme(ActEdt()) Then SetDark(Me, AppUseBlu)

        ' All object types start checked, so turning on the type restriction keeps everything
        ' until items are unchecked.
        For Ind As Short = 0 To ObjLst.Items.Count - 1
            ObjLst.SetItemChecked(Ind, True)
        Next

        ' The handlers are called directly to bring the enabled state and colors in line with the
        ' checkboxes' starting values.
        LayRes_CheckedChanged(Nothing, Nothing)
        ObjRes_CheckedChanged(Nothing, Nothing)

        LimTyp.Items.AddRange(New String() {"None", "Object", "Rectangle", "Viewport"})
        LimTyp.Text = "None"
        ' From here on, changes to LimTyp are treated as user choices.
        IsInit = False
    End Sub

    Private Sub ObjAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjAll.Click
        For Ind = 0 To ObjLst.Items.Count - 1
            ObjLst.SetItemChecked(Ind, True)
        Next
    End Sub

    Private Sub ObjNon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjNon.Click
        For Ind = 0 To ObjLst.Items.Count - 1
            ObjLst.SetItemChecked(Ind, False)
        Next
    End Sub

    Private Sub ObjRes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjRes.CheckedChanged
        ObjLst.Enabled = ObjRes.Checked
        ObjAll.Enabled = ObjRes.Checked
        ObjNon.Enabled = ObjRes.Checked

        ObjLst.BackColor = IIf(ObjRes.Checked, SystemColors.Window, BackColor)
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt(), ObjKey)
    End Sub

    ''' <summary>
    ''' Each selected file becomes a new grid row; paths already in the grid are not checked for
    ''' duplicates.
    ''' </summary>
    Private Sub TbrAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrAdd.Click
        Dim FilDlg As New OpenFileDialog
        FilDlg.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
        FilDlg.Title = "Select Drawings to Process"
        FilDlg.Multiselect = True
        If FilDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each FilNam As String In FilDlg.FileNames
                PrcGrd.Rows.Add(FilNam)
            Next
        End If
    End Sub

    Private Sub TbrDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrDel.Click
        ' Row deletion and the move buttons below are handled by GenDataGrid on the selected rows
        ' of PrcGrd.
        GenDataGrid.RowDelete(PrcGrd)
    End Sub

    Private Sub TbrMdn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrMdn.Click
        GenDataGrid.MoveRowsDown(PrcGrd)
    End Sub

    Private Sub TbrMup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrMup.Click
        GenDataGrid.MoveRowsUp(PrcGrd)
    End Sub

    Private Sub TbrNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrNew.Click
        ' Clearing the grid does not clear the layer list; a new scan is needed to rebuild it.
        PrcGrd.Rows.Clear()
    End Sub
End Class
