' Draws a surround around the text carried by selected dimensions, block inserts, mtext, text and
' multileaders. The surround is an offset rectangle, circle, ellipse, or rounded or squared shadow
' polyline, with an optional solid hatch or wipeout fill. Load restores the dialog settings from
' the registry, hides the form while the user selects with a type filter, and stores the ids in
' OidLst; Accept then consumes OidLst inside one transaction. For each source it builds a boundary
' per text object, adds the outline and fill, reorders draw order and can group the result.
' FormClosing writes the settings back under the same keys Load reads.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

Public Class AnnSurround

#Region " Private Members "
    ''' <summary>
    ''' Filled by Load only when selection succeeds, and read by Accept; it stays empty otherwise.
    ''' </summary>
    Private OidLst As New List(Of ObjectId)
    ''' <summary>
    ''' Shared registry subkey for persisted settings and the help topic key.
    ''' </summary>
    Private ObjKey As String = "AnnSurAdd"
#End Region

    Private Sub Accept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Accept.Click
        ' All new entities belong to this one transaction, so disposing it without reaching Commit
        ' discards every surround drawn so far.
        Using Trans As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Evaluating: ", OidLst.Count)
            For Each Oid As ObjectId In OidLst
                ' Collects the fill and outline ids made for this source; the source itself is
                ' appended only if something was drawn.
                Dim Grp As New List(Of ObjectId)
                Dim Ent As Entity = Oid.GetObject(OpenMode.ForRead)
                ' Maps each text object id to its boundary points. A block reference gives one
                ' entry per attribute, a dimension at most one, and the other types exactly one.
                Dim SurOidLst As New Dictionary(Of ObjectId, List(Of Point3d))
                If TypeOf Ent Is BlockReference Then
                    For Each Item As Object In CType(Ent, BlockReference).AttributeCollection
                        Dim AttOid As ObjectId = CType(Item, ObjectId)
                        Dim Att As AttributeReference = AttOid.GetObject(OpenMode.ForWrite)
                        SurOidLst.Add(Att.ObjectId, SupExtText.Boundary(Att))
                    Next
                ElseIf TypeOf Ent Is Dimension Then
                    Dim Dim1 As Dimension = CType(Ent, Dimension)
                    Dim DimBlk As BlockTableRecord = Trans.GetObject(Dim1.DimBlockId, OpenMode.ForRead)
                    ' Only the first MText found in the dimension's block is used; Exit For stops
                    ' the scan, and a dimension with no MText adds no entry, so nothing is drawn
                    ' or grouped for it.
                    For Each DimOid As ObjectId In DimBlk
                        Using DimEnt As Entity = DimOid.GetObject(OpenMode.ForRead)
                            ' Compares the runtime type name exactly, so only objects whose
                            ' concrete type is MText match.
                            If DimEnt.GetType.Name = "MText" Then
                                Dim Mt1 As MText = CType(DimEnt, MText)
                                SurOidLst.Add(Mt1.ObjectId, SupExtText.Boundary(Mt1))
                                Exit For
                            End If
                        End Using
                    Next
                ElseIf TypeOf Ent Is MText Then
                    Dim Mt1 As MText = CType(Ent, MText)
                    SurOidLst.Add(Mt1.ObjectId, SupExtText.Boundary(Mt1))
                ElseIf TypeOf Ent Is DBText Then
                    Dim Txt1 As DBText = CType(Ent, DBText)
                    SurOidLst.Add(Txt1.ObjectId, SupExtText.Boundary(Txt1))
                Else ' MultiLeader
                    ' Reaching here means a multileader, because the selection filter in Load
                    ' admits only the five handled types.
                    Dim Mld1 As MLeader = CType(Ent, MLeader)
                    SurOidLst.Add(Mld1.ObjectId, SupExtText.Boundary(Mld1.MText))
                End If
                For Each TxtPntLst As KeyValuePair(Of ObjectId, List(Of Point3d)) In SurOidLst
                    Dim Hat As Entity = Nothing
                    Dim Plin As Entity = Nothing
                    If BasRec.Checked Then
                        ' Rectangle style: the boundary is offset by BufDis and drawn as a closed
                        ' lightweight polyline of width PlnWid.
                        Dim Boun As New Quadrangle(TxtPntLst.Value)
                        Dim Off As Quadrangle = Boun.Offset(BufDis.Value)
                        Dim Pl1 As Polyline = SupExtBlockRec.AddLwPolyline(
                                              SupExtEditor.ActSpc, Off.Points, Nothing)
                        Pl1.ConstantWidth = PlnWid.Value
                        Pl1.Closed() = True
                        Plin = Pl1
                    ElseIf CirSur.Checked Then
                        ' Circle centre is the centroid of the boundary and radius is the distance
                        ' to its first point plus the buffer, e.g. a corner 2.5 from the centroid
                        ' with BufDis 0.25 gives radius 2.75.
                        Dim Pnt1 As Point3d =
                            SupExtPoint3d.Centroid(TxtPntLst.Value, SupExtPoint3d.CentroidMethod.Standard)
                        Dim Rad As Double = SupExtMath.Distance(Pnt1, TxtPntLst.Value.Item(0), _
                            False) + BufDis.Value
                        Dim CirOid As ObjectId = SupExtBlockRec.AddCircle(SupExtEditor.ActSpc, Pnt1, Rad)
                        Dim Cir1 As Circle = CirOid.GetObject(OpenMode.ForRead)
                        Plin = Cir1
                    ElseIf EllSur.Checked Then
                        Dim MinPnt As Point3d =
                            SupExtPoint3d.Centroid(TxtPntLst.Value, SupExtPoint3d.CentroidMethod.Standard)
                        ' The major axis aims at the midpoint of boundary points 2 and 3 and is
                        ' then lengthened by BufDis along the same azimuth from the centroid.
                        Dim MajPnt As Point3d =
                            SupExtPoint3d.HalfWayTo(TxtPntLst.Value.Item(2), TxtPntLst.Value.Item(3))
                        MajPnt = SupExtMath.PntPolar(MinPnt, SupExtMath.Azimuth(MinPnt, MajPnt), _
                            SupExtMath.Distance(MinPnt, MajPnt, False) + BufDis.Value, Double.MinValue)
                        Dim VecMaj As Vector3d = MinPnt.GetVectorTo(MajPnt)
                        ' The ratio uses the unbuffered side lengths p0-p1 over p1-p2, e.g. sides
                        ' 1 and 4 give 0.25, so the buffer affects only the major axis length.
                        Dim Rati As Double = DotNetSupp.GenDouble.DivideBy(TxtPntLst.Value.Item(0).DistanceTo(TxtPntLst.Value.Item(1)),
                            TxtPntLst.Value.Item(1).DistanceTo(TxtPntLst.Value.Item(2)))
                        Plin = SupExtBlockRec.AddEllipse(SupExtEditor.ActSpc, MinPnt, VecMaj, Rati)
                    ElseIf RndSha.Checked Then
                        Dim Boun As New Quadrangle(TxtPntLst.Value)
                        Dim Off As Quadrangle = Boun.Offset(BufDis.Value)
                        Dim Pl1 As Polyline = SupExtPolyline.PolyShadowRnd(Off.Points, PlnWid.Value,
                        FilRad.Value)
                        ' The shadow polyline comes back unattached, so it is appended to the
                        ' active space and registered with the transaction to be committed with
                        ' the rest.
                        SupExtEditor.ActSpc.AppendEntity(Pl1)
                        Trans.AddNewlyCreatedDBObject(Pl1, True)
                        Plin = Pl1
                    ElseIf SqrSha.Checked Then
                        Dim Boun As New Quadrangle(TxtPntLst.Value)
                        Dim Off As Quadrangle = Boun.Offset(BufDis.Value)
                        Dim Pl1 As Polyline = SupExtPolyline.PolyShadowSqr(Off.Points, PlnWid.Value)
                        SupExtEditor.ActSpc.AppendEntity(Pl1)
                        Trans.AddNewlyCreatedDBObject(Pl1, True)
                        Plin = Pl1
                    End If
                    ' The circle was opened for read, so it must be upgraded before its colour and
                    ' layer are set.
                    If Not Plin.IsWriteEnabled Then Plin.UpgradeOpen()
                    ' ColTxt holds a colour name from the picker or the default "ByLayer",
                    ' converted to a colour index here.
                    Plin.ColorIndex = SupExtColor.String2Index(ColTxt.Text)
                    ' An empty layer box leaves the outline on whatever layer it was created with.
                    If LayLst.Text <> "" Then Plin.Layer = LayLst.Text
                    If IntTog.Checked Then
                        If IntWip.Checked Then
                            Dim JobWip As New Wipeout
                            JobWip.SetDatabaseDefaults()
                            ' The wipeout frame is the outline's points flattened to 2D with a +Z
                            ' normal, so it follows the outline shape.
                            JobWip.SetFrom(SupExtPoint2d.ToCollection(SupExtPoint3d.To2D(SupExtEntity.Points(Plin, -1))),
                                           New Vector3d(0, 0, 1))
                            SupExtEditor.ActSpc.AppendEntity(JobWip)
                            Trans.AddNewlyCreatedDBObject(JobWip, True)
                            Hat = JobWip
                        Else
                            ' Solid hatch bounded by the outline's object id; its colour comes
                            ' from the separate interior colour box.
                            Dim HatOid As ObjectId = SupExtBlockRec.AddHatch(SupExtEditor.ActSpc, Plin.ObjectId, "SOLID", 1, True)
                            Dim JobHat As Hatch = HatOid.GetObject(OpenMode.ForWrite)
                            JobHat.ColorIndex = SupExtColor.String2Index(IntCol.Text)
                            Hat = JobHat
                        End If
                        If IntLst.Text <> "" Then Hat.Layer = IntLst.Text
                    End If
                    ' Hat is set only when the interior toggle is on, so without a fill only the
                    ' outline and source are reordered.
                    If Hat IsNot Nothing Then
                        Dim Oid1 As ObjectId = Hat.ObjectId
                        If Oid1.IsValid Then
                            ' Moves run fill, then outline, then source, so the source annotation
                            ' ends uppermost with the outline above the fill.
                            SupExtBlockRec.MoveToTop(SupExtEditor.ActSpc, SupExtObjectId.ToList(Hat.ObjectId))
                            Grp.Add(Hat.ObjectId)
                        End If
                    End If
                    SupExtBlockRec.MoveToTop(SupExtEditor.ActSpc, SupExtObjectId.ToList(Plin.ObjectId))
                    SupExtBlockRec.MoveToTop(SupExtEditor.ActSpc, SupExtObjectId.ToList(Oid))
                    Grp.Add(Plin.ObjectId)
                Next
                If Grp.Count > 0 Then
                    ' The source entity is added last so the group holds fill, outline and
                    ' annotation together; the group is anonymous and made only when GrpRes is
                    ' checked.
                    Grp.Add(Ent.ObjectId)
                    If GrpRes.Checked Then SupExtGroup.AddObjectIds(SupExtGroup.GroupAddAnon(""), Grp.ToArray)
                End If
                SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
            Next
            SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
            ' Commit follows the progress stop, after every selected object has been processed.
            Trans.Commit()
        End Using
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores the picked colour's name in ColTxt, which Accept converts to an index; cancelling
    ''' leaves the text unchanged.
    ''' </summary>
    Private Sub ColSel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ColSel.Click
        Using JobCol As New ColorDialog()
            JobCol.ShowHelp = False
            If JobCol.ShowDialog() = DialogResult.OK Then
                ColTxt.Text = JobCol.Color.Name
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Same picker as ColSel, but it feeds IntCol, which colours the hatch fill.
    ''' </summary>
    Private Sub IntPik_Click(ByVal sender As Object, ByVal e As EventArgs) Handles IntPik.Click
        Using JobCol As New ColorDialog()
            JobCol.ShowHelp = False
            If JobCol.ShowDialog() = DialogResult.OK Then
                IntCol.Text = JobCol.Color.Name
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Interior colour, layer and wipeout controls are usable only while the fill toggle is on.
    ''' </summary>
    Private Sub IntTog_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles IntTog.CheckedChanged
        IntWip.Enabled = IntTog.Checked
        IntLb1.Enabled = IntTog.Checked
        IntCol.Enabled = IntTog.Checked
        IntPik.Enabled = IntTog.Checked
        IntLb2.Enabled = IntTog.Checked
        IntLst.Enabled = IntTog.Checked
    End Sub

    ''' <summary>
    ''' Each value is saved under the same name Load reads, so the next session opens with these
    ''' choices.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BasRec", BasRec.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CirSur", CirSur.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "EllSur", EllSur.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "RndSha", RndSha.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SqrSha", SqrSha.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SqrSha", SqrSha.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "GrpRes", GrpRes.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BufDis", BufDis.Value)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PlnWid", PlnWid.Value)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilRad", FilRad.Value)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ColTxt", ColTxt.Text)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "LayLst", LayLst.Text)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IntTog", IntTog.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IntWip", IntWip.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IntCol", IntCol.Text)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IntLst", IntLst.Text)
    End Sub

    ''' <summary>
    ''' Theme first, then restore settings with defaults such as BufDis 0.25 and "ByLayer", then
    ''' prompt for objects.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then
            DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)
        End If
        BasRec.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BasRec", True))
        CirSur.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CirSur", False))
        EllSur.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "EllSur", False))
        RndSha.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "RndSha", False))
        SqrSha.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SqrSha", False))
        GrpRes.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "GrpRes", True))
        BufDis.Value = CDec(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BufDis", 0.25))
        PlnWid.Value = CDec(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PlnWid", 0.05))
        FilRad.Value = CDec(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilRad", 0.25))
        ColTxt.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ColTxt", "ByLayer"))
        LayLst.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "LayLst", ""))
        IntTog.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IntTog", False))
        IntWip.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IntWip", False))
        IntCol.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IntCol", "ByLayer"))
        IntLst.Text = CStr(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IntLst", ""))

        ' The form is disabled and hidden so the user can pick objects in the drawing during
        ' GetSelection.
        Me.Enabled = False
        Me.Visible = False
        ' DXF start names restrict selection to dimensions, block inserts, mtext, text and
        ' multileaders, which is what Accept's type branches expect.
        Dim Fltr(0) As TypedValue
        Fltr.SetValue(New TypedValue(DxfCode.Start,
                                    "DIMENSION,INSERT,MTEXT,TEXT,MULTILEADER"), 0)
        Dim Flt As New SelectionFilter(Fltr)
        Dim PmtSel As PromptSelectionResult =
            Application.DocumentManager.MdiActiveDocument.Editor.GetSelection(Flt)
        If PmtSel.Status = PromptStatus.OK Then
            OidLst = New List(Of ObjectId)(PmtSel.Value.GetObjectIds)
            Me.Visible = True
            Me.Enabled = True
        Else
            ' On cancel or empty selection the form is made fully transparent and pending messages
            ' are processed before closing, so it is never shown.
            Me.Opacity = 0
            DotNetSupp.GenSystem.DoEvents()
            Me.Close()
        End If
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShoHlp.Click
        ' Opens the help topic keyed by ObjKey.
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub TypeCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles RndSha.CheckedChanged, SqrSha.CheckedChanged,
                BasRec.CheckedChanged, CirSur.CheckedChanged, EllSur.CheckedChanged
        ' Does not check sender.Checked, so the preview shows the image of whichever style button
        ' raised the event last.
        Select Case sender.Name
            Case "CirSur"
                PrePic.Image = ImgLst.Images.Item("SURR-CIR")
            Case "EllSur"
                PrePic.Image = ImgLst.Images.Item("SURR-ELL")
            Case "BasRec"
                PrePic.Image = ImgLst.Images.Item("SURR-REC")
            Case "RndSha"
                PrePic.Image = ImgLst.Images.Item("SURR-RND")
            Case "SqrSha"
                PrePic.Image = ImgLst.Images.Item("SURR-SQR")
        End Select
    End Sub

End Class
