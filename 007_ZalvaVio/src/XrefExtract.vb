' A dialog that copies entities out of chosen external references into model space and can then
' detach those references. Load fills the xref list and the dependent-layer list from the active
' drawing, with every entry checked. The boundary drop-down hides the form, prompts in the editor
' and stores the region in shared fields that Accept reads later. Accept filters each chosen
' definition's entities by layer, optional class name, boundary box and elevation, clones the
' matches, then optionally detaches. IsInit keeps the drop-down handler from prompting while the
' form sets its own text, and the detach choice is saved on close and restored on load.
Option Explicit On
Option Infer On
Option Strict On

Imports DotNetSupp
Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Public Class XrefExtract
    ''' <summary>
    ''' Set only by the boundary handler; when True, Accept rejects entities whose extents do not
    ''' overlap BndExt.
    ''' </summary>
    Dim BndAct As Boolean = False
    ''' <summary>
    ''' Bounding box of BndLst. The filter tests boxes only, so an entity inside the box but outside
    ''' an irregular boundary object still passes.
    ''' </summary>
    Dim BndExt As Extents3d = New Extents3d
    Dim BndLst As List(Of Point3d)
    ''' <summary>
    ''' True until Load finishes, and again briefly while the handler resets the text to None, so
    ''' text changes made by code never start a prompt.
    ''' </summary>
    Dim IsInit As Boolean = True
    ''' <summary>
    ''' Used both as the registry value group and as the help topic key.
    ''' </summary>
    Dim ObjKey As String = "XrfExtMul"

    ''' <summary>
    ''' Needs at least one checked xref and one checked layer; otherwise it shows a message and
    ''' leaves the form open for correction.
    ''' </summary>
    Private Sub Accept_Click(sender As System.Object, e As System.EventArgs) Handles Accept.Click
        If XrfLst.CheckedItems.Count > 0 Then
            If LayLst.CheckedItems.Count > 0 Then
                'Create Temp Block List
                Dim BlkLst As List(Of ObjectId) = New List(Of ObjectId)

                'Create Filtered Blocks for selected Xrefs and Layers
                Dim DwgDbs = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
                ' Reading the definitions, cloning and detaching all happen inside this one
                ' transaction before Commit.
                Using DwgTrn As Transaction = DwgDbs.TransactionManager.StartTransaction
                    Dim BlkTbl As BlockTable = DirectCast(DwgDbs.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                    Dim MdlId As ObjectId = SymbolUtilityServices.GetBlockModelSpaceId(DwgDbs)

                    For Each BlkId In BlkTbl
                        If Not BlkId.Equals(MdlId) Then
                            Dim BlkTbr As BlockTableRecord = DirectCast(BlkId.GetObject(OpenMode.ForRead), BlockTableRecord)
                            ' Layout records are skipped, and names must match the checked strings
                            ' exactly. After the entity loop, the collected ids are cloned into
                            ' model space with Replace, and the definition is queued for detaching
                            ' even when no entity matched.
                            If Not BlkTbr.IsLayout AndAlso (BlkTbr.IsFromExternalReference Or BlkTbr.IsFromOverlayReference) AndAlso
                              XrfLst.CheckedItems.Contains(BlkTbr.Name) Then

                                'Create List for selected Xrefs and Layers
                                Dim EntIds As ObjectIdCollection = New ObjectIdCollection
                                For Each EntId In BlkTbr
                                    Using Entity As Entity = DirectCast(EntId.GetObject(OpenMode.ForRead), Entity)
                                        ' The entity's layer is compared with the dependent layer
                                        ' names that Load listed.
                                        If LayLst.CheckedItems.Contains(Entity.Layer) Then

                                            'Apply Criteria
                                            Dim ObjFnd As Boolean = True
                                            ' Compared with the entity's runtime class name, so
                                            ' entries in ObjLst only match when spelled as class
                                            ' names.
                                            If ObjFnd AndAlso ObjRes.Checked Then
                                                ObjFnd = ObjLst.CheckedItems.Contains(Entity.GetType.Name)
                                            End If
                                            If ObjFnd AndAlso BndAct Then
                                                ObjFnd = SupExtExtents3d.Overlaps(BndExt, Entity.GeometricExtents, True)
                                            End If
                                            If ObjFnd Then
                                                ' Each limit is applied only when GenStrings.IsValid
                                                ' accepts its text, so the entity must lie wholly
                                                ' inside the range. With a minimum of 0, extents
                                                ' running from Z -1 to 5 fail, because -1 < 0.
                                                If GenStrings.IsValid(ElvMin.Text) Then
                                                    If Entity.GeometricExtents.MinPoint.Z < GenStrings.ToDouble(ElvMin.Text) Then
                                                        ObjFnd = False
                                                    End If
                                                End If
                                                If GenStrings.IsValid(ElvMax.Text) Then
                                                    If Entity.GeometricExtents.MaxPoint.Z > GenStrings.ToDouble(ElvMax.Text) Then
                                                        ObjFnd = False
                                                    End If
                                                End If
                                            End If

                                            'Add Entity, if appropriate
                                            If ObjFnd Then EntIds.Add(EntId)

                                        End If
                                    End Using
                                Next

                                'Clone the Entities to Model
                                DwgDbs.WblockCloneObjects(EntIds, MdlId, New IdMapping,
                                                          DuplicateRecordCloning.Replace, False)
                                'Add the new block
                                BlkLst.Add(BlkTbr.ObjectId)

                            End If
                        End If
                    Next

                    'Detach Selected Xrefs'
                    If DetXrf.Checked Then
                        ' Only definitions cloned above are in BlkLst; an id that is no longer
                        ' valid is skipped.
                        For Each BlkId As ObjectId In BlkLst
                            If BlkId.IsValid Then
                                DwgDbs.DetachXref(BlkId)
                            End If
                        Next
                    End If

                    ' Without this Commit, none of the work done in the transaction is kept.
                    DwgTrn.Commit()

                End Using

                ' The form closes only after the transaction has committed.
                Me.Close()
            Else
                MsgBox("No Layers Selected", MsgBoxStyle.Exclamation, Text)
            End If
        Else
            MsgBox("No Xrefs Selected", MsgBoxStyle.Exclamation, Text)
        End If
    End Sub

    Private Sub Cancel_Click(sender As System.Object, e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub LayAll_Click(sender As System.Object, e As System.EventArgs) Handles LayAll.Click
        For Ctr = 0 To LayLst.Items.Count - 1
            LayLst.SetItemChecked(Ctr, True)
        Next
    End Sub

    Private Sub LayNon_Click(sender As System.Object, e As System.EventArgs) Handles LayNon.Click
        For Ctr = 0 To LayLst.Items.Count - 1
            LayLst.SetItemChecked(Ctr, False)
        Next
    End Sub

    ''' <summary>
    ''' Any selection starts with no active boundary. A cancelled prompt, or choosing None, resets
    ''' the text to None; a picked boundary has its box computed into BndExt.
    ''' </summary>
    Private Sub LimTyp_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles LimTyp.SelectedIndexChanged
        If Not IsInit Then
            ' Hidden so the user can pick points or objects in the drawing.
            Me.Hide()
            BndAct = False
            Select Case LimTyp.Text
                Case "Rectangle"
                    BndAct = False
                    Dim PrpIn1 = New PromptPointOptions(vbNewLine + "DS> First Corner: ")
                    Dim PrpOt1 = SupExtEditor.ActEdt().GetPoint(PrpIn1)
                    If PrpOt1.Status = PromptStatus.OK Then
                        Dim PrpIn2 = New PromptCornerOptions(vbNewLine + "DS> Other Corner: ", PrpOt1.Value)
                        Dim PrpOt2 = SupExtEditor.ActEdt().GetCorner(PrpIn2)
                        If PrpOt2.Status = PromptStatus.OK Then
                            ' Both corners are added to a box seeded with the first, so pick order
                            ' does not matter. Corners (10,20) and (0,5) give min (0,5) and max
                            ' (10,20).
                            Dim Bnd As Extents3d = New Extents3d(PrpOt1.Value, PrpOt1.Value)
                            Bnd.AddPoint(PrpOt1.Value)
                            Bnd.AddPoint(PrpOt2.Value)
                            BndLst = SupExtExtents3d.Points2D(Bnd)
                            BndAct = True
                        End If
                    End If
                Case "Object"
                    Dim PrpOnt = New PromptEntityOptions("DS> Boundary Object:")
                    Dim PrpEnt = SupExtEditor.ActEdt().GetEntity(PrpOnt)
                    If PrpEnt.Status = PromptStatus.OK Then
                        ' Opening the picked entity requires a transaction, even though it is only
                        ' read.
                        Using AppTrn As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction
                            Dim AppEnt = DirectCast(PrpEnt.ObjectId.GetObject(OpenMode.ForRead), Entity)
                            BndLst = SupExtEntity.Points(AppEnt, 0)
                            BndAct = True
                            AppTrn.Commit()
                        End Using
                    End If
                ' Uses the current view window with no prompt, so this case always activates a
                ' boundary.
                Case "Viewport"
                    BndLst = SupExtEditor.CurrWindow(SupExtEditor.ActEdt())
                    BndAct = True
            End Select
            ' The text is changed while IsInit is True so this handler does not run its prompts
            ' again.
            If Not BndAct Then
                IsInit = True
                LimTyp.Text = "None"
                IsInit = False
            Else
                BndExt = SupExtPoint3d.Extents(BndLst)
            End If
            ' Shows the form again, whatever the outcome of the prompts.
            MyBase.Show()
        End If
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saved here so the next Load restores the same detach choice.
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "DetXrf", DetXrf.Checked)
    End Sub

    Private Sub MainForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Set Dark Theme
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then
            ' Applies dark colours only when the editor reports a dark theme.
            GenForms.SetDark(Me, AppSupport.AppUseBlu)
        End If

        'Set Values
        DetXrf.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "DetXrf", True))

        'Load Xrefs and Layers
        Dim DwgDbs = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
        Using DwgTrn As Transaction = DwgDbs.TransactionManager.StartTransaction
            Dim BlkTbl As BlockTable = DirectCast(DwgDbs.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)

            'Add Xrefs from Drawing
            For Each BlkId As ObjectId In BlkTbl
                ' The same xref or overlay test as Accept, so every listed name can match there.
                Dim BlkTbr As BlockTableRecord = DirectCast(DwgTrn.GetObject(BlkId, OpenMode.ForRead), BlockTableRecord)
                If Not BlkTbr.IsLayout AndAlso (BlkTbr.IsFromExternalReference Or BlkTbr.IsFromOverlayReference) Then
                    XrfLst.Items.Add(BlkTbr.Name, True)
                End If
            Next

            'Add Layers from Drawing
            Dim LayTbl As LayerTable = DirectCast(DwgDbs.LayerTableId.GetObject(OpenMode.ForRead), LayerTable)
            For Each LayId As ObjectId In LayTbl
                Using LayTbr As LayerTableRecord = DirectCast(DwgTrn.GetObject(LayId, OpenMode.ForRead), LayerTableRecord)
                    ' Only dependent layers are listed, because they are the ones coming from
                    ' external references.
                    If LayTbr.IsDependent Then
                        LayLst.Items.Add(LayTbr.Name, True)
                    End If
                End Using
            Next

        End Using

        'Set ObjLst
        ObjRes_CheckedChanged(Nothing, Nothing)
        ' The handler call just above syncs the enabled state of the type list before all its
        ' entries are checked.
        For Ctr = 0 To ObjLst.Items.Count - 1
            ObjLst.SetItemChecked(Ctr, True)
        Next

        'Load List of Boundary Types
        LimTyp.Items.AddRange(New String() {"None", "Object", "Rectangle", "Viewport"})
        ' Set while IsInit is still True, so no boundary prompt fires during load.
        LimTyp.Text = "None"

        ' From here on, boundary changes prompt the user.
        IsInit = False
    End Sub

    Private Sub ObjAll_Click(sender As System.Object, e As System.EventArgs) Handles ObjAll.Click
        For Ctr = 0 To ObjLst.Items.Count - 1
            ObjLst.SetItemChecked(Ctr, True)
        Next
    End Sub

    Private Sub ObjNon_Click(sender As System.Object, e As System.EventArgs) Handles ObjNon.Click
        For Ctr = 0 To ObjLst.Items.Count - 1
            ObjLst.SetItemChecked(Ctr, False)
        Next
    End Sub

    ''' <summary>
    ''' When the type filter is off, the list is disabled and takes the form's background colour.
    ''' </summary>
    Private Sub ObjRes_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ObjRes.CheckedChanged
        ObjLst.Enabled = ObjRes.Checked
        ObjAll.Enabled = ObjRes.Checked
        ObjNon.Enabled = ObjRes.Checked
        ObjLst.BackColor = DirectCast(IIf(ObjRes.Checked, SystemColors.Window, BackColor), Color)
    End Sub

    Private Sub ShoHlp_Click(sender As System.Object, e As System.EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
    End Sub

    ''' <summary>
    ''' Prompts for block insertions and checks the xref behind each selected one, together with its
    ''' layers. Insertions of ordinary blocks are ignored because their names are not in XrfLst.
    ''' </summary>
    Private Sub XrfSel_Click(sender As System.Object, e As System.EventArgs) Handles XrfSel.Click
        'Select Xrefs
        Dim Typs(0) As Short
        Dim Vals(0) As String
        Typs(0) = DxfCode.Start
        Vals(0) = "INSERT"
        Dim RefLst = AcdApp.PmtGetSelection("DS> Select Xrefs ...", Typs, Vals)
        If RefLst.Count > 0 Then
            'Select Associated Layers
            Dim DwgDbs = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            Using DwgTrn As Transaction = DwgDbs.TransactionManager.StartTransaction
                For Each RefHdl As Long In RefLst
                    ' The selection returns handles, which are turned back into object ids here.
                    Dim RefId = DwgDbs.GetObjectId(False, New Handle(RefHdl), 0)
                    Dim RefRef = DirectCast(DwgTrn.GetObject(RefId, OpenMode.ForRead), BlockReference)
                    Dim RefTbr = DirectCast(DwgTrn.GetObject(RefRef.BlockTableRecord, OpenMode.ForRead), BlockTableRecord)
                    ' Xrefs that are already checked are skipped, so their layers are left as the
                    ' user set them.
                    If Not XrfLst.CheckedItems.Contains(RefTbr.Name) AndAlso XrfLst.Items.Contains(RefTbr.Name) Then
                        Dim Index As Integer = XrfLst.Items.IndexOf(RefTbr.Name)
                        XrfLst.SetItemChecked(Index, True)
                        For Each Layer As String In LayLst.Items
                            ' The bar keeps prefixes apart: xref Site checks Site|Walls but not
                            ' Site2|Walls.
                            If Layer.StartsWith(RefTbr.Name + "|") Then
                                Dim Ix2 As Integer = LayLst.Items.IndexOf(Layer)
                                LayLst.SetItemChecked(Ix2, True)
                            End If
                        Next
                    End If
                Next
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Checking every xref also checks every layer, so Accept is not blocked by an empty layer
    ''' selection.
    ''' </summary>
    Private Sub XrfAll_Click(sender As System.Object, e As System.EventArgs) Handles XrfAll.Click
        For Ctr = 0 To XrfLst.Items.Count - 1
            XrfLst.SetItemChecked(Ctr, True)
        Next
        For Ctr = 0 To LayLst.Items.Count - 1
            LayLst.SetItemChecked(Ctr, True)
        Next
    End Sub

    ''' <summary>
    ''' Clears the layers too, keeping both lists in step.
    ''' </summary>
    Private Sub XrfNon_Click(sender As System.Object, e As System.EventArgs) Handles XrfNon.Click
        For Ctr = 0 To XrfLst.Items.Count - 1
            XrfLst.SetItemChecked(Ctr, False)
        Next
        For Ctr = 0 To LayLst.Items.Count - 1
            LayLst.SetItemChecked(Ctr, False)
        Next
    End Sub

End Class
