' Draws a frame around each selected annotation: a plain or shadowed rectangle, a circle or an
' ellipse, with an optional wipeout or solid-hatch fill behind it. Load restores the last settings
' from the registry, hides the form while the user selects dimensions, block inserts, text, mtext
' or multileaders, and only shows the form if that selection succeeds. Accept then works through
' the stored ids in one transaction, using each text boundary to size the frame. Draw order,
' layers, colours and optional grouping are set there too. Closing the form writes every option
' back to the registry.
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices

Public Class AnnSurround
    ''' <summary>
    ''' Object ids of the selected annotations, filled in Load and walked in Accept_Click.
    ''' </summary>
    Private OidLst As New List(Of ObjectId)
    ''' <summary>
    ''' Used both as the registry subkey under "ZalvaVio" and as the help topic key.
    ''' </summary>
    Private ObjKey As String = "AnnSurAdd"

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        ' All frames, fills and groups are built in this single transaction and committed together
        ' after the loop.
        Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction
            ' The progress meter advances once per selected object, not once per boundary.
            ProgressInit(ActEdt, "Evaluating: ", OidLst.Count)
            For Each ActOid As ObjectId In OidLst
                Dim ActOli As New List(Of ObjectId)
                Dim AntEnt As Entity = ActOid.GetObject(OpenMode.ForRead)
                ' Maps each text-bearing object to the corner points of its boundary; a block
                ' insert can add one entry per attribute, and other types add one.
                Dim PntDic As New Dictionary(Of ObjectId, List(Of Point3d))
                Dim ActEmt As Entity : ActEmt = Nothing : Dim JigEmt As Entity = Nothing
                If TypeOf (AntEnt) Is BlockReference Then
                    Dim AntBrf As BlockReference : AntBrf = AntEnt
                    Dim AntAtc As AttributeCollection : AntAtc = AntBrf.AttributeCollection
                    ' Each attribute of the insert gets its own frame.
                    For Each AntOid As ObjectId In AntAtc
                        Dim SetAtr As AttributeReference = AntOid.GetObject(OpenMode.ForWrite)
                        PntDic.Add(SetAtr.ObjectId, Boundary(SetAtr))
                    Next
                ElseIf TypeOf (AntEnt) Is Dimension Then
                    Dim AntDim As Dimension : AntDim = AntEnt
                    Dim DimBtr As BlockTableRecord : DimBtr = ActTrn.GetObject(AntDim.DimBlockId, OpenMode.ForRead)
                    For Each AntOid As ObjectId In DimBtr
                        Using AntEnt2 As Entity = AntOid.GetObject(OpenMode.ForRead)
                            ' The type name is compared as a string, and Exit For keeps only the
                            ' first MText found in the dimension block.
                            If AntEnt2.GetType.Name = "MText" Then
                                Dim AntTxt As MText : AntTxt = AntEnt2
                                PntDic.Add(AntTxt.ObjectId, Boundary(AntTxt))
                                Exit For
                            End If
                        End Using
                    Next
                ElseIf TypeOf AntEnt Is MText Then
                    Dim AntTxt As MText : AntTxt = AntEnt
                    PntDic.Add(AntTxt.ObjectId, Boundary(AntTxt))
                ElseIf TypeOf AntEnt Is DBText Then
                    Dim AntTxt As DBText : AntTxt = AntEnt
                    PntDic.Add(AntTxt.ObjectId, Boundary(AntTxt))
                Else
                    ' The selection filter in Load allows five types, so anything reaching here is
                    ' treated as a multileader and framed around its MText.
                    Dim AntMld As MLeader : AntMld = AntEnt
                    PntDic.Add(AntMld.ObjectId, Boundary(AntMld.MText))
                End If
                For Each AntKvp As KeyValuePair(Of ObjectId, List(Of Point3d)) In PntDic
                    ' Reset per boundary so that each group holds just one frame, its fill and the
                    ' annotation.
                    ActEmt = Nothing : JigEmt = Nothing : ActOli.Clear()
                    If BasRec.Checked = True Then
                        Dim Quad1 As New Quadrangle(AntKvp.Value)
                        ' The boundary quadrangle is pushed outward by the buffer distance, 0.25
                        ' by default, before the polyline is built.
                        Dim Quad2 As Quadrangle = Quad1.Offset(BufDis.Value)
                        Dim Plys As Polyline = AddLwPolyline(ActSpc, Quad2.Points, Nothing)
                        Plys.ConstantWidth = PlnWid.Value
                        Plys.Closed = True
                        JigEmt = Plys
                    ElseIf CirSur.Checked = True Then
                        ' The radius runs from the centroid to the first boundary corner, plus the
                        ' buffer. If the centroid of corners (0,0),(4,0),(4,1),(0,1) is (2,0.5),
                        ' the radius is about 2.06 + 0.25 = 2.31.
                        Dim CtrPnt As Point3d = Centroid(AntKvp.Value, SupGenPoint3d.CentroidMethod.Standard)
                        Dim CirRad As Double = Distance(CtrPnt, AntKvp.Value(0), False)
                        CirRad += BufDis.Value
                        Dim CirOid As ObjectId = AddCircle(ActSpc, CtrPnt, CirRad)
                        Dim CirCrl As Circle : CirCrl = CirOid.GetObject(OpenMode.ForRead)
                        JigEmt = CirCrl
                    ElseIf EllSur.Checked = True Then
                        Dim CtrPnt As Point3d = Centroid(AntKvp.Value, SupGenPoint3d.CentroidMethod.Standard)
                        ' The major-axis point starts at the midpoint of boundary corners 2 and 3
                        ' and is pushed away from the centre by the buffer. For corners
                        ' (0,0),(4,0),(4,1),(0,1) with a centre at (2,0.5), the midpoint (2,1)
                        ' moves to (2,1.25).
                        Dim EllPnt As Point3d = HalfWayTo(AntKvp.Value(2), AntKvp.Value(3))
                        EllPnt = PntPolar(CtrPnt, Azimuth(CtrPnt, EllPnt), (Distance(CtrPnt, EllPnt, False) + BufDis.Value), Double.MinValue)
                        Dim EllVtr As Vector3d = CtrPnt.GetVectorTo(EllPnt)
                        Dim EllWid As Double = AntKvp.Value(0).DistanceTo(AntKvp.Value(1))
                        Dim EllHge As Double = AntKvp.Value(1).DistanceTo(AntKvp.Value(2))
                        ' The axis ratio is the width (corner 0 to 1) divided by the height
                        ' (corner 1 to 2); for the 4 by 1 box above this is 4.
                        Dim EllRat As Double = DivideBy(EllWid, EllHge)
                        Dim EllEll As Ellipse = AddEllipse(ActSpc, CtrPnt, EllVtr, EllRat)
                        JigEmt = EllEll
                    ElseIf RndSha.Checked = True Then
                        Dim Quad1 As New Quadrangle(AntKvp.Value)
                        Dim Quad2 As Quadrangle = Quad1.Offset(BufDis.Value)
                        ' Unlike the plain rectangle, the shadow shapes come back unattached, so
                        ' the next line appends them to the space and registers them with the
                        ' transaction.
                        Dim Plys As Polyline = PolyShadowRnd(Quad2.Points, PlnWid.Value, FilRad.Value)
                        ActSpc.AppendEntity(Plys) : ActTrn.AddNewlyCreatedDBObject(Plys, True)
                        JigEmt = Plys
                    ElseIf SqrSha.Checked = True Then
                        Dim Quad1 As New Quadrangle(AntKvp.Value)
                        Dim Quad2 As Quadrangle = Quad1.Offset(BufDis.Value)
                        Dim Plys As Polyline = PolyShadowSqr(Quad2.Points, PlnWid.Value)
                        ActSpc.AppendEntity(Plys) : ActTrn.AddNewlyCreatedDBObject(Plys, True)
                        JigEmt = Plys
                    End If
                    If Not JigEmt.IsWriteEnabled Then JigEmt.UpgradeOpen()
                    ' The colour text, such as "ByLayer" or a colour dialog name, is turned into a
                    ' colour index; an empty layer box keeps whatever layer the new entity already
                    ' has.
                    JigEmt.ColorIndex = String2Index(ColTxt.Text)
                    If LayLst.Text <> "" Then JigEmt.Layer = LayLst.Text
                    If IntTog.Checked = True Then
                        If IntWip.Checked = True Then
                            Dim ActWip As Wipeout : ActWip = New Wipeout
                            ActWip.SetDatabaseDefaults()
                            ' The wipeout outline is the frame's own points flattened to 2D, with
                            ' a normal along +Z.
                            ActWip.SetFrom(SupGenPoint2d.ToCollection(SupGenPoint3d.To2D(SupGenEntity.Points(JigEmt, -1))), New Vector3d(0, 0, 1))
                            ActSpc.AppendEntity(ActWip) : ActTrn.AddNewlyCreatedDBObject(ActWip, True)
                            ActEmt = ActWip
                        Else
                            ' A solid hatch uses the frame as its boundary and takes its own
                            ' colour from IntCol; the wipeout branch sets no colour.
                            Dim HatOid As ObjectId = AddHatch(ActSpc, JigEmt.ObjectId, "SOLID", 1, True)
                            Dim ActHat As Hatch : ActHat = HatOid.GetObject(OpenMode.ForWrite)
                            ActHat.ColorIndex = String2Index(IntCol.Text)
                            ActEmt = ActHat
                        End If
                        If IntLst.Text <> "" Then ActEmt.Layer = IntLst.Text
                    End If
                    If ActEmt IsNot Nothing Then
                        ' Each MoveToTop puts its object above the previous one, so the result is
                        ' fill at the bottom, then the frame, with the annotation on top.
                        If ActEmt.ObjectId.IsValid = True Then MoveToTop(ActSpc, SupGenObjectId.ToList(ActEmt.ObjectId)) : ActOli.Add(ActEmt.ObjectId)
                    End If
                    MoveToTop(ActSpc, SupGenObjectId.ToList(JigEmt.ObjectId))
                    MoveToTop(ActSpc, SupGenObjectId.ToList(ActOid))
                    ' The group list ends with the frame and the annotation; for a block with
                    ' several attributes, the same insert goes into each group.
                    ActOli.Add(JigEmt.ObjectId) : ActOli.Add(AntEnt.ObjectId)
                    If GrpRes.Checked = True Then
                        ' An unnamed group is created for each boundary when grouping is checked.
                        Dim ActGrp As Group = GroupAddAnon("")
                        AddObjectIds(ActGrp, ActOli.ToArray)
                    End If
                Next
                ProgressBump(ActEdt)
            Next
            ProgressStop(ActEdt)
            ActTrn.Commit()
        End Using
        ' Closing raises FormClosing, which saves the current options.
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub ColSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColSel.Click
        Using ActClr As New ColorDialog
            ActClr.ShowHelp = False
            If ActClr.ShowDialog() = DialogResult.OK Then
                ColTxt.Text = ActClr.Color.Name
            End If
        End Using
    End Sub

    Private Sub IntPik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntPik.Click
        Using ActClr As New ColorDialog
            ActClr.ShowHelp = False
            ' The chosen colour's name goes into the text box and is turned into an index at
            ' Accept time.
            If ActClr.ShowDialog() = DialogResult.OK Then IntCol.Text = ActClr.Color.Name
        End Using

    End Sub

    Private Sub IntTog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntTog.CheckedChanged
        ' Also runs when Load restores IntTog, but only if the stored value differs from the
        ' control's current state.
        IntWip.Enabled = IntTog.Checked
        IntLb1.Enabled = IntTog.Checked
        IntCol.Enabled = IntTog.Checked
        IntPik.Enabled = IntTog.Checked
        IntLb2.Enabled = IntTog.Checked
        IntLst.Enabled = IntTog.Checked
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including Cancel and a cancelled selection; in those cases the
        ' values restored in Load are written back unchanged.
        RegPutValue("ZalvaVio", ObjKey, "BasRec", BasRec.Checked)
        RegPutValue("ZalvaVio", ObjKey, "CirSur", CirSur.Checked)
        RegPutValue("ZalvaVio", ObjKey, "EllSur", EllSur.Checked)
        RegPutValue("ZalvaVio", ObjKey, "RndSha", RndSha.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SqrSha", SqrSha.Checked)
        RegPutValue("ZalvaVio", ObjKey, "SqrSha", SqrSha.Checked)
        RegPutValue("ZalvaVio", ObjKey, "GrpRes", GrpRes.Checked)
        RegPutValue("ZalvaVio", ObjKey, "BufDis", BufDis.Value)
        RegPutValue("ZalvaVio", ObjKey, "PlnWid", PlnWid.Value)
        RegPutValue("ZalvaVio", ObjKey, "FilRad", FilRad.Value)
        RegPutValue("ZalvaVio", ObjKey, "ColTxt", ColTxt.Text)
        RegPutValue("ZalvaVio", ObjKey, "LayLst", LayLst.Text)
        RegPutValue("ZalvaVio", ObjKey, "IntTog", IntTog.Checked)
        RegPutValue("ZalvaVio", ObjKey, "IntWip", IntWip.Checked)
        RegPutValue("ZalvaVio", ObjKey, "IntCol", IntCol.Text)
        RegPutValue("ZalvaVio", ObjKey, "IntLst", IntLst.Text)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The dark theme is applied before the stored settings are loaded into the controls.
        If DarkTheme(ActEdt) = True Then SetDark(Me, False)
        BasRec.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "BasRec", True))
        CirSur.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "CirSur", False))
        EllSur.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "EllSur", False))
        RndSha.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "RndSha", False))
        SqrSha.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "SqrSha", False))
        GrpRes.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "GrpRes", True))
        ' Stored values come back as objects and are converted to Decimal for the numeric
        ' controls; the defaults are 0.25 buffer, 0.05 width and 0.25 fillet radius.
        BufDis.Value = CDec(RegGetValue("ZalvaVio", ObjKey, "BufDis", 0.25))
        PlnWid.Value = CDec(RegGetValue("ZalvaVio", ObjKey, "PlnWid", 0.05))
        FilRad.Value = CDec(RegGetValue("ZalvaVio", ObjKey, "FilRad", 0.25))
        ColTxt.Text = RegGetValue("ZalvaVio", ObjKey, "ColTxt", "ByLayer")
        LayLst.Text = RegGetValue("ZalvaVio", ObjKey, "LayLst", "")
        IntTog.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "IntTog", False))
        IntWip.Checked = CBool(RegGetValue("ZalvaVio", ObjKey, "IntWip", False))
        IntCol.Text = RegGetValue("ZalvaVio", ObjKey, "IntCol", "ByLayer")
        IntLst.Text = RegGetValue("ZalvaVio", ObjKey, "IntLst", "")
        ' The form is disabled and hidden so that the user can pick objects in the drawing while
        ' the selection prompt is active.
        Me.Enabled = False
        Me.Visible = False
        Dim DimTvs(0) As TypedValue
        ' A comma-separated value under DxfCode.Start matches any of the listed entity types.
        Dim SnglsName As String = "DIMENSION,INSERT,MTEXT,TEXT,MULTILEADER"
        DimTvs.SetValue(New TypedValue(DxfCode.Start, SnglsName), 0)
        Dim DimPso As New SelectionFilter(DimTvs)
        Dim SelEdt As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        Dim Prs As PromptSelectionResult = SelEdt.GetSelection(DimPso)
        If Prs.Status = PromptStatus.OK Then
            OidLst = New List(Of ObjectId)(Prs.Value.GetObjectIds)
            Me.Visible = True
            Me.Enabled = True
        Else
            ' On a cancelled or failed selection the form is made fully transparent before
            ' closing, so it does not appear even briefly.
            Me.Opacity = 0
            DoEvents()
            Me.Close()
        End If
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ' Help is looked up by the same key used for the registry settings.
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub TypeCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BasRec.CheckedChanged, CirSur.CheckedChanged, EllSur.CheckedChanged, SqrSha.CheckedChanged, RndSha.CheckedChanged
        ' The preview image is chosen by the name of the radio button that raised the event, which
        ' can be either the one being checked or the one being unchecked.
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
