' Draws a surrounding outline around the text of selected annotations: dimensions, block inserts
' (per attribute), multiline and single-line text, and multileaders. On load the form reads its
' saved options through GenRegistry, hides itself, runs a selection filtered to those object types
' and keeps the resulting ids in OidLst, closing at once if nothing is selected. Accept_Click then
' works through those ids inside one transaction. For each object it collects text boundary
' points, builds the chosen shape, optionally adds a wipeout or solid hatch fill, reorders draw
' order and optionally groups the results. On closing, the form writes the options back under the
' same key so the next run starts with them.
Imports System.IO.Path
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports DotNetSupp
Imports Microsoft.Win32

Public Class AnnSurround

    ''' <summary>
    ''' Filled only by a successful selection in MainForm_Load; Accept_Click reads it and never
    ''' changes it.
    ''' </summary>
    Dim OidLst As New List(Of ObjectId)
    ''' <summary>
    ''' Serves both as the registry subkey for every saved option and as the help topic passed to
    ''' ShowHelp.
    ''' </summary>
    Dim ObjKey As String = "AnnSurAdd"

    ''' <summary>
    ''' All new entities are created in a single transaction that is committed only after every
    ''' selected object is processed; an exception before Commit leaves the transaction uncommitted
    ''' when the Using block disposes it.
    ''' </summary>
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click

        Using AcTrn As Transaction = ActDbs.TransactionManager.StartTransaction

            'Process Init
            ProgressInit(ActEdt, "Evaluating: ", OidLst.Count)

            For Each AcOid As ObjectId In OidLst

                'Initializations
                Dim PrcLst As New List(Of ObjectId)
                Dim AnoEnt As Entity = AcOid.GetObject(OpenMode.ForRead)
                ' Keyed by the id of the text object whose boundary was measured, so a block with
                ' three attributes yields three entries and three surrounds, while other types
                ' yield at most one.
                Dim BndDic As New Dictionary(Of ObjectId, List(Of Point3d))

                If TypeOf (AnoEnt) Is BlockReference Then

                    ' AttributeReference derives from DBText, which is why each attribute can go
                    ' through the DBText overload of Boundary.
                    For Each AcAoi As ObjectId In _
                    CType(AnoEnt, BlockReference).AttributeCollection
                        Dim AcAtt As AttributeReference =
                        AcAoi.GetObject(OpenMode.ForWrite)
                        BndDic.Add(AcAtt.ObjectId, SupExtText.Boundary(CType(AcAtt, DBText)))
                    Next

                ElseIf TypeOf (AnoEnt) Is Dimension Then

                    Dim AcDim As Dimension = CType(AnoEnt, Dimension)
                    ' A dimension's displayed text lives in the block it references, so that
                    ' block's entities are scanned for it.
                    Dim AcTrr As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord =
                    AcTrn.GetObject(AcDim.DimBlockId, OpenMode.ForRead)

                    For Each AcAoi As ObjectId In AcTrr
                        Using AcEnt As Entity = AcAoi.GetObject(OpenMode.ForRead)
                            ' The exact type name is compared, and the loop stops at the first
                            ' MText; a dimension whose block holds none leaves BndDic empty and
                            ' gets no surround.
                            If AcEnt.GetType.Name = "MText" Then
                                Dim AcTxt As MText = AcEnt
                                BndDic.Add(AcTxt.ObjectId, SupExtText.Boundary(AcTxt))
                                Exit For
                            End If
                        End Using
                    Next

                Else 'is DBText, MText or Mleader

                    ' The selection filter admits only MTEXT, TEXT and MULTILEADER besides blocks
                    ' and dimensions, so the final branch treats anything left as an MLeader.
                    If TypeOf (AnoEnt) Is MText Then

                        'Add typed values to bounding dictionary 
                        Dim AcTxt As MText = AnoEnt
                        BndDic.Add(AcTxt.ObjectId, SupExtText.Boundary(AcTxt))

                    ElseIf TypeOf (AnoEnt) Is DBText Then

                        'Add typed values to bounding dictionary 
                        Dim AcTxt As DBText = AnoEnt
                        BndDic.Add(AcTxt.ObjectId, SupExtText.Boundary(AcTxt))

                    Else

                        Dim AcMln As MLeader = AnoEnt
                        ' Only the leader's text content is measured, so the surround ignores the
                        ' leader lines and arrowhead.
                        BndDic.Add(AcMln.ObjectId, SupExtText.Boundary(AcMln.MText))

                    End If

                End If

                'Evaluate bounding boundary
                For Each KeyVal As KeyValuePair(Of ObjectId, List(Of Point3d)) In BndDic
                    Dim MyEnt As Entity = Nothing
                    Dim MyPls As Polyline = Nothing
                    ' Cleared for each boundary so each group holds only that boundary's fill and
                    ' outline plus the source annotation.
                    PrcLst.Clear()
                    If BasRec.Checked Then
                        'Element added is filleted quad
                        Dim BndQud As New Quadrangle(KeyVal.Value)
                        ' The boundary quad is pushed outward by the buffer distance so the
                        ' outline clears the text.
                        Dim OffQud As Quadrangle = BndQud.Offset(BufDis.Value)
                        MyPls = SupExtBlockRec.AddLwPolyline(ActSpc, OffQud.Points, Nothing)
                        CType(MyPls, Polyline).ConstantWidth = PlnWid.Value
                        CType(MyPls, Polyline).Closed = True
                        MyEnt = MyPls
                    ElseIf CirSur.Checked Then
                        'Element added is circle
                        Dim CirPnt As Point3d = Centroid(KeyVal.Value, SupExtPoint3d.CentroidMethod.Standard)
                        ' The radius reaches the first boundary point and then extends by the
                        ' buffer; if the centroid is the box centre, a 4 by 3 box gives 2.5 + 0.25
                        ' = 2.75.
                        Dim CirRad As Double = Distance(CirPnt, KeyVal.Value(0), False)
                        CirRad += BufDis.Value
                        Dim AcCir As Circle = CType(SupExtBlockRec.AddCircle(ActSpc, CirPnt, CirRad).GetObject(OpenMode.ForRead), Circle)
                        MyEnt = CType(AcCir, Entity)
                    ElseIf EllSur.Checked Then
                        'Element added is ellipse
                        Dim EllPn1 As Point3d = Centroid(KeyVal.Value, SupExtPoint3d.CentroidMethod.Standard)
                        ' The major-axis point is the midpoint of boundary points 2 and 3, moved
                        ' outward from the centre by the buffer along the same direction.
                        Dim EllPn2 As Point3d = HalfWayTo(KeyVal.Value(2), KeyVal.Value(3))
                        EllPn2 = PntPolar(EllPn1, Azimuth(EllPn1, EllPn2),
                                          Distance(EllPn1, EllPn2, False) + BufDis.Value, Double.MinValue)
                        Dim EllVec As Vector3d = EllPn1.GetVectorTo(EllPn2)
                        Dim EllDi1 As Double = KeyVal.Value(0).DistanceTo(KeyVal.Value(1))
                        Dim EllDi2 As Double = KeyVal.Value(1).DistanceTo(KeyVal.Value(2))
                        ' The axis ratio comes from the unbuffered edge lengths; edges of 1 and 4
                        ' give 0.25.
                        Dim EllRad As Double = DotNetSupp.GenDouble.DivideBy(EllDi1, EllDi2)
                        Dim AcEll As Ellipse = SupExtBlockRec.AddEllipse(ActSpc, EllPn1, EllVec, EllRad)
                        MyEnt = AcEll
                    ElseIf RndSha.Checked Then
                        'Element added is a rounded shadow polyline
                        Dim BndQud As New Quadrangle(KeyVal.Value)
                        Dim OffQud As Quadrangle = BndQud.Offset(BufDis.Value)
                        ' The shadow helpers return a polyline that is not yet in the database, so
                        ' this branch appends it and registers it with the transaction itself,
                        ' unlike the helper-based branches above.
                        MyPls = PolyShadowRnd(OffQud.Points, PlnWid.Value, FilRad.Value)
                        ActSpc.AppendEntity(MyPls)
                        AcTrn.AddNewlyCreatedDBObject(MyPls, True)
                        MyEnt = MyPls
                    ElseIf SqrSha.Checked Then
                        'Element added is a squared shadow polyline
                        Dim BndQud As New Quadrangle(KeyVal.Value)
                        Dim OffQud As Quadrangle = BndQud.Offset(BufDis.Value)

                        MyPls = PolyShadowSqr(OffQud.Points, PlnWid.Value)
                        ActSpc.AppendEntity(MyPls)
                        AcTrn.AddNewlyCreatedDBObject(MyPls, True)
                        MyEnt = MyPls
                    End If

                    ' The circle branch opens its entity for read only, so write access is
                    ' obtained before the colour and layer are set.
                    If Not MyEnt.IsWriteEnabled Then MyEnt.UpgradeOpen()
                    ' ColTxt holds either a colour dialog name or the saved default "ByLayer",
                    ' converted to a colour index.
                    MyEnt.ColorIndex = SupExtColor.String2Index(ColTxt.Text)
                    ' An empty layer box leaves the entity on whatever layer it was created with.
                    If LayLst.Text <> "" Then MyEnt.Layer = LayLst.Text

                    'Add interior fill to MyEnt
                    Dim MyHip As Entity = Nothing
                    If IntTog.Checked Then
                        If IntWip.Checked Then
                            'Generates interior frame using wipeout
                            Dim WipTmp As New Wipeout
                            WipTmp.SetDatabaseDefaults()
                            ' The wipeout frame is built from the outline's points flattened to
                            ' 2D, with a +Z normal.
                            WipTmp.SetFrom(SupExtPoint2d.ToCollection(SupExtPoint3d.To2D(SupExtEntity.Points(MyEnt, -1))),
                                           New Vector3d(0, 0, 1))
                            ActSpc.AppendEntity(WipTmp)
                            AcTrn.AddNewlyCreatedDBObject(WipTmp, True)
                            MyHip = WipTmp
                        Else
                            'Generates interior frame using hatch
                            Dim HipId As ObjectId = SupExtBlockRec.AddHatch(ActSpc, MyEnt.ObjectId, "SOLID", 1, True)
                            Dim MyHat As Hatch = HipId.GetObject(OpenMode.ForWrite)
                            MyHat.ColorIndex = SupExtColor.String2Index(IntCol.Text)
                            MyHip = MyHat
                        End If
                        If IntLst.Text <> "" Then MyHip.Layer = IntLst.Text
                    End If

                    ' Moves are issued fill first, then outline, then annotation; if each call
                    ' brings its ids to the top, the text ends above the outline, which ends above
                    ' the fill.
                    If MyHip IsNot Nothing Then
                        If MyHip.ObjectId.IsValid Then
                            SupExtBlockRec.MoveToTop(ActSpc, SupExtObjectId.ToList(MyHip.ObjectId))
                            PrcLst.Add(MyHip.ObjectId)
                        End If
                    End If
                    SupExtBlockRec.MoveToTop(ActSpc, SupExtObjectId.ToList(MyEnt.ObjectId))
                    SupExtBlockRec.MoveToTop(ActSpc, SupExtObjectId.ToList(AcOid))

                    'Group and store new polyline id value
                    PrcLst.Add(MyEnt.ObjectId)
                    ' For a block with several attributes the same block reference is added to
                    ' each of its boundaries' lists, so it can belong to several groups.
                    PrcLst.Add(AnoEnt.ObjectId)
                    If GrpRes.Checked Then
                        ' A new anonymous group is made for every boundary, not one per selected
                        ' object.
                        Dim AtoGrp As Group = SupExtGroup.GroupAddAnon("")
                        SupExtGroup.AddObjectIds(AtoGrp, PrcLst.ToArray)
                    End If

                Next
                ' Bumped once per selected object, matching the count given to ProgressInit,
                ' regardless of how many boundaries it had.
                ProgressBump(ActEdt)

            Next

            'Process Stop
            ProgressStop(ActEdt)

            'Save transaction
            AcTrn.Commit()

        End Using

        Me.Close()

    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click

        Me.Close()

    End Sub

    Private Sub ColSel_Click(sender As Object, e As EventArgs) Handles ColSel.Click

        Using ColDlg As New ColorDialog
            ColDlg.ShowHelp = False
            If ColDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Color.Name gives a known colour name or a hex ARGB string; either ends up in
                ' ColTxt for later conversion.
                ColTxt.Text = ColDlg.Color.Name
            End If
        End Using

    End Sub

    Private Sub IntPik_Click(sender As Object, e As EventArgs) Handles IntPik.Click

        Using ColDlg As New ColorDialog
            ColDlg.ShowHelp = False
            If ColDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                IntCol.Text = ColDlg.Color.Name
            End If
        End Using

    End Sub

    ''' <summary>
    ''' The fill controls are usable only while the fill toggle is on; Accept_Click likewise reads
    ''' them only when IntTog is checked.
    ''' </summary>
    Private Sub IntTog_CheckedChanged(sender As Object, e As EventArgs) Handles IntTog.CheckedChanged

        IntWip.Enabled = IntTog.Checked
        IntLb1.Enabled = IntTog.Checked
        IntCol.Enabled = IntTog.Checked
        IntPik.Enabled = IntTog.Checked
        IntLb2.Enabled = IntTog.Checked
        IntLst.Enabled = IntTog.Checked

    End Sub

    ''' <summary>
    ''' Each key written here matches one read in MainForm_Load, so a value saved on close is
    ''' restored on the next load.
    ''' </summary>
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BasRec", BasRec.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "CirSur", CirSur.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "EllSur", EllSur.Checked)

        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "RndSha", RndSha.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SqrSha", SqrSha.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "SqrSha", SqrSha.Checked)

        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "GrpRes", GrpRes.Checked)

        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BufDis", BufDis.Value)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PlnWid", PlnWid.Value)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FilRad", FilRad.Value)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "ColTxt", ColTxt.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "LayLst", LayLst.Text)

        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IntTog", IntTog.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IntWip", IntWip.Checked)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IntCol", IntCol.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IntLst", IntLst.Text)

    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load


        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu) 'Compliance
        ' When no saved value exists the defaults apply: rectangle shape, grouping on, buffer
        ' 0.25, width 0.05, fillet 0.25, colour ByLayer, no fill.
        BasRec.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BasRec", True)
        CirSur.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "CirSur", False)
        EllSur.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "EllSur", False)

        RndSha.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "RndSha", False)
        SqrSha.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "SqrSha", False)

        GrpRes.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "GrpRes", True)

        BufDis.Value = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BufDis", 0.25)
        PlnWid.Value = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PlnWid", 0.05)
        FilRad.Value = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FilRad", 0.25)
        ColTxt.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "ColTxt", "ByLayer")
        LayLst.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "LayLst", "")

        IntTog.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IntTog", False)
        IntWip.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IntWip", False)
        IntCol.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IntCol", "ByLayer")
        IntLst.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IntLst", "")

        ' The form stays hidden and disabled while the editor prompts for a selection.
        Me.Enabled = False                  'Need to hide form here or flicker
        Me.Visible = False                  'Need to hide form here or flicker
        ActDoc.SendStringToExecute("._select ", True, False, False)

        Dim TypVal(0) As TypedValue
        ' Block references are matched by their DXF start name INSERT; the five names are joined
        ' in one comma-separated filter value.
        Dim MnoTyp As String = "DIMENSION,INSERT,MTEXT,TEXT,MULTILEADER"
        TypVal(0) = New TypedValue(DxfCode.Start, MnoTyp)
        Dim SelFil As New SelectionFilter(TypVal)

        Dim AcEdt As Editor = ActDoc.Editor
        Dim AcPsr As PromptSelectionResult = AcEdt.GetSelection(SelFil)

        If AcPsr.Status = PromptStatus.OK Then
            ' OidLst is replaced only when the prompt returns OK; otherwise it stays empty and the
            ' form closes.
            OidLst = New List(Of ObjectId)(AcPsr.Value.GetObjectIds())
            Me.Visible = True               'Need to show form here or flicker
            Me.Enabled = True               'Need to show form here or flicker
        Else
            'Set as 0 because of flicker
            Me.Opacity = 0
            GenSystem.DoEvents()
            Me.Close()
        End If

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click

        ' Uses the same key as the registry settings to pick the help topic.
        ShowHelp(ActEdt, ObjKey)

    End Sub

    Private Sub TypeCheckedChanged(sender As Object, e As EventArgs) _
    Handles EllSur.CheckedChanged, CirSur.CheckedChanged, RndSha.CheckedChanged, SqrSha.CheckedChanged, BasRec.CheckedChanged

        ' Each shape control shows its own preview image, looked up in ImgLst by the name of the
        ' control that raised the event.
        Select Case sender.Name
            Case "CirSur" : PrePic.Image = ImgLst.Images("SURR-CIR")
            Case "EllSur" : PrePic.Image = ImgLst.Images("SURR-ELL")
            Case "BasRec" : PrePic.Image = ImgLst.Images("SURR-REC")
            Case "RndSha" : PrePic.Image = ImgLst.Images("SURR-RND")
            Case "SqrSha" : PrePic.Image = ImgLst.Images("SURR-SQR")
        End Select

    End Sub

End Class
