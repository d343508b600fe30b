' Converts drawing objects from one entity type to another in the active drawing: old leaders to
' multileaders, linear objects to leaders, regions to polylines, 2D solids to polylines or 3D
' faces, and text to attribute definitions, block inserts, multileaders or merged mtext. Each
' command gathers input through ActEdt first and only then opens a transaction on ActDbs, so
' cancelling a prompt changes nothing. Inside the transaction it builds the new entities, appends
' them to a block table record, erases most sources and commits. The two multileader commands
' share one landing calculation built on the four points from MtextRectangleX. The two multi-text
' commands share clustering through MultipleClusters and finish with a single batch ObjectErase.
Imports ApplicationServices = Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports DotNetSupp

Public Module Conversions
    ''' <summary>
    ''' Replaces each selected LEADER with an MLeader whose arrow stays at the leader's start point.
    ''' Its label is the leader's own annotation MText when it has one. Otherwise it is the nearest
    ''' unclaimed MText found by a distance search, or a "???" placeholder when none is close
    ''' enough. The old leader and any MText used as its label are erased.
    ''' </summary>
    Public Sub LeaderToMleader()
        SetCommandHelp(ActEdt, "")
        Dim FltrLst As New List(Of TypedValue)
        FltrLst.Add(New TypedValue(DxfCode.Start, "LEADER"))
        Dim SelFilter As New SelectionFilter(FltrLst.ToArray)
        Dim SelRes = ActEdt.GetSelection(SelFilter)
        If SelRes.Status <> PromptStatus.OK Then Exit Sub
        Dim FltrLstMtext(0) As TypedValue
        FltrLstMtext(0) = New TypedValue(DxfCode.Start, "MTEXT")
        Dim SelFilterMtext As New SelectionFilter(FltrLstMtext)
        ' Every MText in the drawing is gathered, not just selected ones, as the pool of candidate
        ' labels for unannotated leaders; a failed SelectAll simply leaves the pool empty.
        Dim SelResMtext = ActEdt.SelectAll(SelFilterMtext)
        '
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim CurSpace As BlockTableRecord = Trans.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
            Dim OldLeaderObjIds As New List(Of ObjectId)(SelRes.Value.GetObjectIds)
            ' Ids leave this pool as leaders claim them (annotation or nearest match), so within
            ' one run no MText becomes the label of two leaders.
            Dim UnaccMtextObjIds As New List(Of ObjectId)
            If SelResMtext.Status = PromptStatus.OK Then UnaccMtextObjIds.AddRange(SelResMtext.Value.GetObjectIds)
            '
            ProgressInit(ActEdt, "Processing: ", OldLeaderObjIds.Count)
            '
            For Each OldLeaderObjId As ObjectId In OldLeaderObjIds
                Dim OldLeader As Leader = Trans.GetObject(OldLeaderObjId, OpenMode.ForWrite)
                ' Everything listed here is erased once the MLeader exists; it always holds the
                ' old leader and gains whichever MText served as the label.
                Dim AssocLstChecked As New List(Of ObjectId)({OldLeader.ObjectId})
                Dim LabelMtext As New MText
                LabelMtext.SetDatabaseDefaults()
                ' A fresh MText with this exact content marks "no label yet"; the check below only
                ' runs the search when the content is still unchanged.
                LabelMtext.Contents = "\A1;"
                If OldLeader.Annotation.IsValid Then
                    ' Erased objects are excluded and locked layers are forced open, so a label on
                    ' a locked layer can still be modified and later erased.
                    LabelMtext = Trans.GetObject(OldLeader.Annotation, OpenMode.ForWrite, False, True)
                    UnaccMtextObjIds.Remove(OldLeader.Annotation)
                    AssocLstChecked.Add(OldLeader.Annotation)
                End If
                If LabelMtext.Contents = "\A1;" Then
                    Dim NearLabel = ObjectId.Null
                    Dim NearDist = Double.MaxValue
                    ' The search radius scales with the label's text height, e.g. a height of 0.2
                    ' gives 0.5. With no annotation, this is the height left by
                    ' SetDatabaseDefaults on the new MText.
                    Dim CloseEnough = LabelMtext.TextHeight * 2.5
                    Dim EndPnt = P3D2XYZ(OldLeader.LastVertex)
                    '
                    For Each UnaccMtextObjId In UnaccMtextObjIds
                        Dim UnaccMtextBox = MtextRectangleX(Trans.GetObject(UnaccMtextObjId, OpenMode.ForRead))
                        For Each LegPnt In UnaccMtextBox
                            Dim TestDist = DistanceX(EndPnt, LegPnt, False)
                            If TestDist < CloseEnough AndAlso TestDist < NearDist Then
                                NearLabel = UnaccMtextObjId
                                NearDist = TestDist
                            End If
                        Next
                    Next
                    If Not NearLabel.IsNull Then
                        LabelMtext = Trans.GetObject(NearLabel, OpenMode.ForWrite, False, True)
                        UnaccMtextObjIds.Remove(NearLabel)
                        AssocLstChecked.Add(NearLabel)
                    Else
                        ' Nothing qualified, so the new MText, never added to the database, is
                        ' used as the label with visible placeholder text.
                        LabelMtext.Contents = "???"
                    End If
                End If
                Using MLdr As New MLeader
                    MLdr.SetDatabaseDefaults()
                    Dim MLdrLdn = MLdr.AddLeader
                    Dim MLdrLnx = MLdr.AddLeaderLine(MLdrLdn)
                    '
                    Dim BoxLst = MtextRectangleX(LabelMtext)
                    Dim BoxPnt As PointXYZ
                    Dim BmPnt = OldLeader.StartPoint
                    Dim BmPntX = P3D2XYZ(BmPnt)
                    ' The landing point sits this far off the box edge, dogleg length plus landing
                    ' gap (e.g. 0.36 + 0.09 = 0.45), leaving room for both between the line's last
                    ' vertex and the text.
                    Dim DoglegLng = MLdr.DoglegLength + MLdr.LandingGap
                    Dim LbrPnt As Point3d
                    '
                    If DistanceX(BoxLst(1), BmPntX, False) < DistanceX(BoxLst(2), BmPntX, False) Then
                        BoxPnt = PntPolarX(P3D2XYZ(HalfWayTo(XYZ2P3D(BoxLst(0)), XYZ2P3D(BoxLst(1)))), AzimuthX(BoxLst(2), BoxLst(1)), DoglegLng)
                        MLdr.SetDogleg(MLdrLdn, Vector3d.XAxis)
                    Else
                        BoxPnt = PntPolarX(P3D2XYZ(HalfWayTo(XYZ2P3D(BoxLst(2)), XYZ2P3D(BoxLst(3)))), AzimuthX(BoxLst(1), BoxLst(2)), DoglegLng)
                        MLdr.SetDogleg(MLdrLdn, Vector3d.XAxis.MultiplyBy(-1))
                    End If
                    LbrPnt = XYZ2P3D(BoxPnt)
                    MLdr.AddFirstVertex(MLdrLnx, BmPnt)
                    MLdr.AddLastVertex(MLdrLnx, LbrPnt)
                    ' The label is attached before the loop below erases the source MText, so it
                    ' is read while still open and not erased.
                    MLdr.MText = LabelMtext
                    CurSpace.AppendEntity(MLdr)
                    Trans.AddNewlyCreatedDBObject(MLdr, True)
                    ' Erasing happens in the same transaction as the creation, so a failure before
                    ' Commit leaves the old leader and its MText untouched.
                    For Each AssocId In AssocLstChecked
                        CType(Trans.GetObject(AssocId, OpenMode.ForWrite, False, True), Entity).Erase()
                    Next
                End Using
                LabelMtext.Dispose()
                ProgressBump(ActEdt)
            Next
            ProgressStop(ActEdt)
            Trans.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Turns a picked arc, line, multiline, polyline or spline into a leader through the same
    ''' points. The arrow is at the object's first point, and new MText holding the entered text is
    ''' placed at its last point. The leader takes over the original's identity, and the original is
    ''' then erased.
    ''' </summary>
    Public Sub LinearToLeader()
        SetCommandHelp(ActEdt, "")
        Dim LinObj As PromptEntityOptions = New PromptEntityOptions(ControlChars.CrLf + "DS> Linear Object to Convert:")
        LinObj.SetRejectMessage(ControlChars.CrLf + "Select only supported objects !!!")
        LinObj.AddAllowedClass(GetType(Arc), True)
        LinObj.AddAllowedClass(GetType(Line), True)
        LinObj.AddAllowedClass(GetType(Mline), True)
        LinObj.AddAllowedClass(GetType(Polyline), True)
        LinObj.AddAllowedClass(GetType(Spline), True)
        Dim LinObjRes As PromptEntityResult = ActEdt.GetEntity(LinObj)
        '
        If LinObjRes.Status = PromptStatus.OK Then
            Dim LdrText As PromptStringOptions = New PromptStringOptions(ControlChars.CrLf + "DS> Leader Text:")
            Dim LdrRes As PromptResult = ActEdt.GetString(LdrText)
            If LdrRes.Status = PromptStatus.OK Then
                Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                    Dim CurSpace As BlockTableRecord = Trans.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
                    '
                    Dim LinObjId As ObjectId = LinObjRes.ObjectId
                    Dim LinObjEnt As Entity = LinObjId.GetObject(OpenMode.ForWrite)
                    ' The leader follows these points in order, which puts the arrowhead on the
                    ' first point and the text at the last. An empty list would make Item(0)
                    ' throw.
                    Dim PntLst As List(Of Point3d) = GetPoints(LinObjEnt.ObjectId)
                    Dim StartPnt As Point3d = PntLst.Item(0)
                    Dim EndPnt As Point3d = PntLst.Item(PntLst.Count - 1)
                    '
                    Dim ArrObjMtext As New MText
                    ArrObjMtext.SetDatabaseDefaults()
                    ' The text is placed on the side the object runs toward. Rightward objects get
                    ' left-attached text offset along azimuth 90 (rightward); otherwise the text is
                    ' right-attached and offset along azimuth 270 (leftward). The offset is half the
                    ' text height, e.g. 0.1 for a height of 0.2.
                    If EndPnt.X > StartPnt.X Then
                        ArrObjMtext.Attachment = AttachmentPoint.MiddleLeft
                        ArrObjMtext.Location = PntPolar(EndPnt, 90, ArrObjMtext.TextHeight * 0.5, Double.MinValue)
                    Else
                        ArrObjMtext.Attachment = AttachmentPoint.MiddleRight
                        ArrObjMtext.Location = PntPolar(EndPnt, 270, ArrObjMtext.TextHeight * 0.5, Double.MinValue)
                    End If
                    ArrObjMtext.SetContents(LdrRes.StringResult)
                    ArrObjMtext.Width = 0
                    CurSpace.AppendEntity(ArrObjMtext)
                    Trans.AddNewlyCreatedDBObject(ArrObjMtext, True)
                    '
                    Dim NewLdrObj As New Leader
                    NewLdrObj.SetDatabaseDefaults()
                    ' Dimscale is taken from the drawing-wide value rather than left at the new
                    ' object's default.
                    NewLdrObj.Dimscale = ActDbs.Dimscale
                    For Each PntEnd In PntLst
                        NewLdrObj.AppendVertex(PntEnd)
                    Next
                    NewLdrObj.HasArrowHead = True
                    ' General properties such as layer and color are copied from the source before
                    ' it is replaced.
                    NewLdrObj.SetPropertiesFrom(LinObjEnt)
                    CurSpace.AppendEntity(NewLdrObj)
                    Trans.AddNewlyCreatedDBObject(NewLdrObj, True)
                    ' The annotation can only be linked after the MText is appended, because it
                    ' needs a database ObjectId. EvaluateLeader then recomputes the leader against
                    ' that annotation.
                    NewLdrObj.Annotation = ArrObjMtext.ObjectId
                    NewLdrObj.EvaluateLeader()
                    ' Swapping ids gives the new leader the source's ObjectId and handle, so
                    ' references to the original now point to the leader. The swapped-out object,
                    ' now carrying the leader's former id, is what gets erased.
                    LinObjEnt.SwapIdWith(NewLdrObj.ObjectId, True, True)
                    LinObjEnt.Erase()
                    Trans.Commit()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns each selected region into the objects returned by ToPolylines, appends them and erases
    ''' the region.
    ''' </summary>
    Public Sub RegionToPoly()
        SetCommandHelp(ActEdt, "")
        Dim FltrLst As New List(Of TypedValue)
        FltrLst.Add(New TypedValue(DxfCode.Start, "REGION"))
        Dim SelFilter As New SelectionFilter(FltrLst.ToArray)
        Dim SelRes = ActEdt.GetSelection(SelFilter)
        If SelRes.Status <> PromptStatus.OK Then Exit Sub
        '
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            ' The target is always model space taken from the block table, not the current space,
            ' so running this from a layout still puts the results in model space.
            Dim CurSpaceId = ActDbs.BlockTableId
            CurSpaceId = CType(CurSpaceId.GetObject(OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace)
            Dim CurSpace As BlockTableRecord = CurSpaceId.GetObject(OpenMode.ForWrite)
            For Each RegObjId In SelRes.Value.GetObjectIds
                Dim RegObj As Region = RegObjId.GetObject(OpenMode.ForWrite)
                If TypeOf RegObj Is Region Then
                    Dim PolyCol As DBObjectCollection = ToPolylines(RegObj)
                    For Each TmpPoly As DBObject In PolyCol
                        CurSpace.AppendEntity(TmpPoly)
                        Trans.AddNewlyCreatedDBObject(TmpPoly, True)
                    Next
                    ' The region is erased even when ToPolylines returned an empty collection.
                    RegObj.Erase()
                End If
            Next
            Trans.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Replaces each selected 2D SOLID with a closed lightweight polyline when CnvOpt is 1, or a 3D
    ''' face when it is 2.
    ''' </summary>
    Public Sub SolidToOther(CnvOpt As Integer)
        SetCommandHelp(ActEdt, "")
        Dim FltrLst As New List(Of TypedValue)
        FltrLst.Add(New TypedValue(DxfCode.Start, "SOLID"))
        Dim SelFilter As New SelectionFilter(FltrLst.ToArray)
        Dim SelRes = ActEdt.GetSelection(SelFilter)
        If SelRes.Status <> PromptStatus.OK Then Exit Sub
        '
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim CurSpace As BlockTableRecord = Trans.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
            Dim SelObjs As ObjectId() = SelRes.Value.GetObjectIds
            ProgressInit(ActEdt, "Processing: ", SelObjs.Length)
            For Each SelObj In SelObjs
                Dim OldSolid As Solid = Trans.GetObject(SelObj, OpenMode.ForWrite)
                ' A CnvOpt other than 1 or 2 matches no case; the solid is still erased below,
                ' with nothing created in its place.
                Select Case CnvOpt
                    Case 1
                        Using PolyLin As New Polyline(4)
                            PolyLin.SetDatabaseDefaults()
                            ' Solid corners are stored in a crossed order, so corners 3 and 2 are
                            ' swapped to walk the outline as 0, 1, 3, 2. Elevation is then forced
                            ' to 0 below.
                            PolyLin.AddVertexAt(0, To2D(OldSolid.GetPointAt(0)), 0, 0, 0)
                            PolyLin.AddVertexAt(1, To2D(OldSolid.GetPointAt(1)), 0, 0, 0)
                            PolyLin.AddVertexAt(2, To2D(OldSolid.GetPointAt(3)), 0, 0, 0)
                            PolyLin.AddVertexAt(3, To2D(OldSolid.GetPointAt(2)), 0, 0, 0)
                            PolyLin.Layer = OldSolid.Layer
                            PolyLin.Color = OldSolid.Color
                            PolyLin.Closed = True
                            PolyLin.Elevation = 0
                            CurSpace.AppendEntity(PolyLin)
                            Trans.AddNewlyCreatedDBObject(PolyLin, True)
                        End Using
                    Case 2
                        ' Uses the same 0, 1, 3, 2 corner order as the polyline case; the four
                        ' True flags make every edge visible.
                        Using Face3d As New Face(OldSolid.GetPointAt(0), OldSolid.GetPointAt(1), OldSolid.GetPointAt(3), OldSolid.GetPointAt(2), True, True, True, True)
                            Face3d.SetDatabaseDefaults()
                            Face3d.LayerId = OldSolid.LayerId
                            Face3d.Color = OldSolid.Color
                            CurSpace.AppendEntity(Face3d)
                            Trans.AddNewlyCreatedDBObject(Face3d, True)
                        End Using
                End Select
                OldSolid.Erase()
                ProgressBump(ActEdt)
            Next
            ProgressStop(ActEdt)
            Trans.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Replaces one picked TEXT with an attribute definition whose tag, prompt and default value
    ''' are all the entered tag name. It keeps the text's layer, color, style, height, rotation,
    ''' position and justification.
    ''' </summary>
    Public Sub TextToAttDef()
        SetCommandHelp(ActEdt, "")
        Dim SngTxt As PromptEntityOptions = New PromptEntityOptions(ControlChars.CrLf + "DS> Text Object:")
        SngTxt.SetRejectMessage(ControlChars.CrLf + "Select only TEXT objects !!!")
        SngTxt.AddAllowedClass(GetType(DBText), True)
        Dim TxtSelRes = ActEdt.GetEntity(SngTxt)
        If TxtSelRes.Status = PromptStatus.OK Then
            Using Trans = ActDbs.TransactionManager.StartTransaction
                Dim CurSpace As BlockTableRecord = Trans.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
                Using SngObjText As DBText = Trans.GetObject(TxtSelRes.ObjectId, OpenMode.ForWrite)
                    Dim TagNamOpt As PromptStringOptions = New PromptStringOptions(ControlChars.CrLf + "DS> Tag Name:")
                    TagNamOpt.AllowSpaces = False
                    ' Spaces are refused at this prompt, so the default offered is the text with
                    ' its spaces removed, e.g. "PART NO" offers "PARTNO".
                    TagNamOpt.DefaultValue = SngObjText.TextString.Replace(" ", "")
                    Dim TagNamRes As PromptResult = ActEdt.GetString(TagNamOpt)
                    If TagNamRes.Status = PromptStatus.OK Then
                        Dim TagStr As String = TagNamRes.StringResult
                        ' If the tag is rejected, the Using blocks end without Commit, so the
                        ' transaction is aborted and the text is kept.
                        If GenStrings.IsValid(TagStr) Then
                            Using SngObjTextAttDef As New AttributeDefinition()
                                SngObjTextAttDef.SetDatabaseDefaults()
                                SngObjTextAttDef.Color = SngObjText.Color
                                SngObjTextAttDef.Layer = SngObjText.Layer
                                SngObjTextAttDef.Prompt = TagStr
                                SngObjTextAttDef.Rotation = SngObjText.Rotation
                                SngObjTextAttDef.Tag = TagStr
                                SngObjTextAttDef.TextStyleId = SngObjText.TextStyleId
                                SngObjTextAttDef.TextString = TagStr
                                SngObjTextAttDef.Position = SngObjText.Position
                                SngObjTextAttDef.Height = SngObjText.Height
                                SngObjTextAttDef.HorizontalMode = SngObjText.HorizontalMode
                                SngObjTextAttDef.VerticalMode = SngObjText.VerticalMode
                                ' Left-baseline text is anchored by Position alone. Any other
                                ' justification is anchored by the alignment point, so it is
                                ' copied only then.
                                If SngObjTextAttDef.HorizontalMode <> TextHorizontalMode.TextLeft OrElse SngObjTextAttDef.VerticalMode <> TextVerticalMode.TextBase Then
                                    SngObjTextAttDef.AlignmentPoint = SngObjText.AlignmentPoint
                                End If
                                CurSpace.AppendEntity(SngObjTextAttDef)
                                Trans.AddNewlyCreatedDBObject(SngObjTextAttDef, True)
                            End Using
                            SngObjText.Erase()
                            Trans.Commit()
                        End If
                    End If
                End Using
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Groups the selected TEXT and MTEXT into clusters and inserts the chosen block once per
    ''' cluster at the cluster's upper-left corner. The block's attributes are filled with the
    ''' cluster's texts in order, and all selected text is then passed to ObjectErase.
    ''' </summary>
    Public Sub TextToAttMulti()
        SetCommandHelp(ActEdt, "")
        Dim BlkLst As Dictionary(Of String, String)
        ' The block list is read in its own short transaction, committed before the user is asked
        ' anything, so no transaction is open during the prompts.
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            BlkLst = BlockCommentDict(ActDbs, False, False)
            Trans.Commit()
        End Using
        '
        If BlkLst.Count > 0 Then
            Dim SelBlk As String = SelectItem("Select Block", BlkLst, False)
            If GenStrings.IsValid(SelBlk) Then
                Dim InsScl As PromptDoubleOptions = New PromptDoubleOptions(ControlChars.CrLf + "DS> Insertion Scale:")
                InsScl.AllowZero = False
                InsScl.AllowNegative = False
                ' Zero and negative scales are refused, and 1.0 is offered as the default.
                InsScl.AllowNone = True
                InsScl.DefaultValue = 1.0
                Dim InsSclRes = ActEdt.GetDouble(InsScl)
                If InsSclRes.Status = PromptStatus.OK Then
                    Dim FltrLst As New List(Of TypedValue)
                    FltrLst.Add(New TypedValue(DxfCode.Start, "MTEXT,TEXT"))
                    ActEdt.WriteMessage(ControlChars.Lf + "DS> Select Annotation Objects ...")
                    Dim SelFilter As New SelectionFilter(FltrLst.ToArray)
                    Dim SelRes = ActEdt.GetSelection(SelFilter)
                    If SelRes.Status = PromptStatus.OK Then
                        Using Trans = ActDbs.TransactionManager.StartTransaction
                            Dim TimeIn = Now
                            Dim MtxObjIds As New List(Of ObjectId)(SelRes.Value.GetObjectIds)
                            '
                            EchoString(ActEdt, "DS> Obtaining Text/Mtext Clusters ... ", False)
                            GenSystem.DoEvents()
                            ' The same 0.75 is passed by TextToMtextMulti, so both commands group
                            ' a selection the same way.
                            Dim MtxClusters As List(Of List(Of ObjectId)) = MultipleClusters(MtxObjIds, 0.75)
                            EchoString(ActEdt, "DS> Obtaining Text/Mtext Clusters ... " + Now.Subtract(TimeIn).TotalSeconds.ToString("0.0000 Seconds"), True)
                            GenSystem.DoEvents()
                            '
                            TimeIn = Now
                            EchoString(ActEdt, "DS> Inserting Blocks w/Attributes ... ", False)
                            GenSystem.DoEvents()
                            '
                            Dim BlkRec As BlockTableRecord = BlockRecByName(ActDbs, SelBlk, OpenMode.ForRead)
                            Dim AttNams As List(Of String) = BlockAttrTags(ActDbs, SelBlk)
                            '
                            For Each MtxClust As List(Of ObjectId) In MtxClusters
                                '
                                Dim BlkExt As New Extents3d
                                Dim TxtVlu As New List(Of String)
                                Dim TxtLay = ObjectId.Null
                                '
                                For Each MtxEnt As ObjectId In MtxClust
                                    Dim MtxObj As Entity = MtxEnt.GetObject(OpenMode.ForRead)
                                    ' The first id of the cluster seeds the extents and each later
                                    ' one grows them, so BlkExt ends as the box around the whole
                                    ' cluster.
                                    If MtxEnt = MtxClust(0) Then BlkExt = MtxObj.GeometricExtents Else BlkExt.AddExtents(MtxObj.GeometricExtents)
                                    TxtVlu.Add(GetText(MtxObj, False))
                                    ' The insert takes the layer of the first text in the cluster.
                                    If TxtLay.IsNull Then TxtLay = MtxObj.LayerId
                                Next
                                '
                                Dim AttCnt As Integer = 0
                                '
                                Dim AttLst As New Dictionary(Of String, String)
                                ' Tags and texts pair up by position. With tags A, B, C and two
                                ' texts, A and B get values and C gets no entry; with more texts
                                ' than tags, the extra texts are dropped.
                                For Each AttVal In AttNams
                                    If AttCnt < TxtVlu.Count Then
                                        AttLst.Add(AttVal, TxtVlu.Item(AttCnt))
                                        AttCnt += 1
                                    End If
                                Next
                                ' Placed at the upper-left of the cluster's extents, with rotation
                                ' 0 and the entered scale.
                                Dim BlkRef As BlockReference = AddInsert(ActSpc, BlkRec, UpperLeft(BlkExt), InsSclRes.Value, 0, AttLst)
                                BlkRef.LayerId = TxtLay
                            Next
                            EchoString(ActEdt, "DS> Inserting Blocks w/Attributes ... " + Now.Subtract(TimeIn).TotalSeconds.ToString("0.0000 Seconds"), True)
                            GenSystem.DoEvents()
                            ' Sources are erased in one batch after every insert exists, including
                            ' texts that did not fit into an attribute.
                            ObjectErase(ActDbs, MtxObjIds)
                            Trans.Commit()
                        End Using
                    End If
                End If
            End If
        Else
            EchoString(ActEdt, "DS> No Blocks Defined !!!", True)
        End If
    End Sub
    ''' <summary>
    ''' Makes one picked TEXT or MTEXT the label of a new MLeader whose arrow is at a picked point,
    ''' using the same landing placement as LeaderToMleader, then erases the original.
    ''' </summary>
    Public Sub TextToLeader()
        SetCommandHelp(ActEdt, "")
        Dim LdrText As PromptEntityOptions = New PromptEntityOptions(ControlChars.CrLf + "DS> Select Text/Mtext Object:")
        LdrText.SetRejectMessage(ControlChars.CrLf + "Select only TEXT/MTEXT objects !!!")
        LdrText.AddAllowedClass(GetType(DBText), True)
        LdrText.AddAllowedClass(GetType(MText), True)
        Dim LdrTextRes As PromptEntityResult = ActEdt.GetEntity(LdrText)
        '
        If LdrTextRes.Status = PromptStatus.OK Then
            Dim CurDoc As Bricscad.ApplicationServices.Document = ApplicationServices.Application.DocumentManager.MdiActiveDocument
            Dim LdrInsPnt As PromptPointResult = ActEdt.GetPoint(ControlChars.Lf + "DS> Arrow Point")
            If LdrInsPnt.Status = PromptStatus.OK Then
                ' The picked point is in UCS coordinates; transforming it by the current UCS
                ' matrix gives the world point the MLeader vertex needs.
                Dim ArrPntWcs As Point3d = LdrInsPnt.Value.TransformBy(ActEdt.CurrentUserCoordinateSystem)
                '
                Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                    Dim CurSpace As BlockTableRecord = Trans.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
                    '
                    Dim AcaMtext As MText = New MText
                    ' Erased objects are allowed and locked layers are forced open, so the source
                    ' can be read and erased even on a locked layer.
                    Dim AcadEnt As Entity = Trans.GetObject(LdrTextRes.ObjectId, OpenMode.ForWrite, True, True)
                    If TypeOf AcadEnt Is MText Then
                        AcaMtext = AcadEnt
                    ElseIf TypeOf AcadEnt Is DBText Then
                        ' TEXT is converted into the new MText created above. An MTEXT pick
                        ' instead replaces that variable with the selected object, which is used
                        ' directly.
                        MtextFromTextX(AcadEnt, AcaMtext)
                    End If
                    '
                    Dim BoxLst = MtextRectangleX(AcaMtext)
                    '
                    Dim MLdr As New MLeader
                    MLdr.SetDatabaseDefaults()
                    Dim MLdrLdn = MLdr.AddLeader
                    Dim MLdrLnx = MLdr.AddLeaderLine(MLdrLdn)
                    '
                    Dim BoxPnt As PointXYZ
                    Dim ArrPnt As PointXYZ = P3D2XYZ(ArrPntWcs)
                    Dim DoglegLng = MLdr.DoglegLength + MLdr.LandingGap
                    '
                    If DistanceX(BoxLst(1), ArrPnt, False) < DistanceX(BoxLst(2), ArrPnt, False) Then
                        BoxPnt = PntPolarX(P3D2XYZ(HalfWayTo(XYZ2P3D(BoxLst(0)), XYZ2P3D(BoxLst(1)))), AzimuthX(BoxLst(2), BoxLst(1)), DoglegLng)
                        MLdr.SetDogleg(MLdrLdn, Vector3d.XAxis)
                    Else
                        BoxPnt = PntPolarX(P3D2XYZ(HalfWayTo(XYZ2P3D(BoxLst(2)), XYZ2P3D(BoxLst(3)))), AzimuthX(BoxLst(1), BoxLst(2)), DoglegLng)
                        MLdr.SetDogleg(MLdrLdn, Vector3d.XAxis.MultiplyBy(-1))
                    End If
                    '
                    Dim LbpPnt As Point3d = XYZ2P3D(BoxPnt)
                    MLdr.AddFirstVertex(MLdrLnx, ArrPntWcs)
                    MLdr.AddLastVertex(MLdrLnx, LbpPnt)
                    MLdr.MText = AcaMtext
                    CurSpace.AppendEntity(MLdr)
                    Trans.AddNewlyCreatedDBObject(MLdr, True)
                    ' The source is erased only after the MLeader holds its text, and within the
                    ' same transaction.
                    AcadEnt.Erase()
                    Trans.Commit()
                    AcaMtext.Dispose()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Groups the selected TEXT and MTEXT into clusters and replaces each cluster with one top-left
    ''' attached MText holding the joined text, with or without line breaks between pieces.
    ''' </summary>
    Public Sub TextToMtextMulti()
        SetCommandHelp(ActEdt, "")
        Dim FltrLst As New List(Of TypedValue)
        FltrLst.Add(New TypedValue(DxfCode.Start, "MTEXT,TEXT"))
        ActEdt.WriteMessage(ControlChars.Lf + "DS> Select Annotation Objects ...")
        Dim SelFilter As New SelectionFilter(FltrLst.ToArray)
        Dim SelRes = ActEdt.GetSelection(SelFilter)
        If SelRes.Status = PromptStatus.OK Then
            Dim LInBrk As PromptKeywordOptions = New PromptKeywordOptions(ControlChars.CrLf + "DS> DS> Include Line Breaks:")
            LInBrk.Keywords.Add("Yes")
            LInBrk.Keywords.Add("No")
            LInBrk.Keywords.Default = "Yes"
            Dim LInBrkRes As PromptResult = ActEdt.GetKeywords(LInBrk)
            If LInBrkRes.Status = PromptStatus.OK Then
                Using Trans = ActDbs.TransactionManager.StartTransaction
                    Dim TimeIn = Now
                    Dim MtxObjIds As New List(Of ObjectId)(SelRes.Value.GetObjectIds)
                    '
                    EchoString(ActEdt, "DS> Obtaining Text/Mtext Clusters ... ", False)
                    GenSystem.DoEvents()
                    Dim MtxClusters As List(Of List(Of ObjectId)) = MultipleClusters(MtxObjIds, 0.75)
                    EchoString(ActEdt, "DS> Obtaining Text/Mtext Clusters ... " + Now.Subtract(TimeIn).TotalSeconds.ToString("0.0000 Seconds"), True)
                    GenSystem.DoEvents()
                    '
                    TimeIn = Now
                    EchoString(ActEdt, "DS> Creating Consolidated Mtext ... ", False)
                    GenSystem.DoEvents()
                    '
                    For Each MtxClust As List(Of ObjectId) In MtxClusters
                        '
                        Dim NewText As String = ""
                        '
                        Dim BlkExt As New Extents3d
                        Dim TxtLay = ObjectId.Null
                        Dim TxtSty = ObjectId.Null
                        Dim TxtHgt As Double = 0
                        Dim TxtWdt As Double = 0
                        '
                        For Each MtxEnt As ObjectId In MtxClust
                            Dim MtxObj As Entity = MtxEnt.GetObject(OpenMode.ForRead)
                            If MtxEnt = MtxClust(0) Then BlkExt = MtxObj.GeometricExtents Else BlkExt.AddExtents(MtxObj.GeometricExtents)
                            '
                            Dim EntTxt As String = GetText(MtxObj, True)
                            '
                            If LInBrkRes.StringResult = "Yes" Then NewText &= IIf(GenStrings.IsValid(NewText), "\P", "")
                            NewText &= EntTxt
                            If TxtLay.IsNull Then TxtLay = MtxObj.LayerId
                            If TypeOf MtxObj Is MText Then
                                Dim TmpMtx As MText = MtxObj
                                ' Style and height come from the first entity that supplies them.
                                ' A height of 0 counts as not yet found, so a later entity can
                                ' still fill it.
                                If TxtSty.IsNull Then TxtSty = TmpMtx.TextStyleId
                                If TxtHgt = 0 Then TxtHgt = TmpMtx.TextHeight
                            ElseIf TypeOf MtxObj Is DBText Then
                                Dim TmpTxt As DBText = MtxObj
                                If TxtSty.IsNull Then TxtSty = TmpTxt.TextStyleId
                                If TxtHgt = 0 Then TxtHgt = TmpTxt.Height
                            End If
                            ' TxtWdt ends as the width of the widest single entity in the cluster,
                            ' not the width of the whole cluster.
                            If Width(MtxObj.GeometricExtents) > TxtWdt Then TxtWdt = Width(MtxObj.GeometricExtents)
                        Next
                        '
                        Dim NewMtext As MText = AddMtext(ActSpc, UpperLeft(BlkExt), 0, AttachmentPoint.TopLeft, NewText).GetObject(OpenMode.ForWrite)
                        NewMtext.TextStyleId = TxtSty
                        NewMtext.TextHeight = TxtHgt
                        ' One percent of slack keeps the widest source line within the column
                        ' width, e.g. 10 becomes 10.1.
                        NewMtext.Width = TxtWdt * 1.01
                        NewMtext.LayerId = TxtLay
                    Next
                    EchoString(ActEdt, "DS> Creating Consolidated Mtext ... " + Now.Subtract(TimeIn).TotalSeconds.ToString("0.0000 Seconds"), True)
                    GenSystem.DoEvents()
                    ' Sources are erased in one batch only after every merged MText exists.
                    ObjectErase(ActDbs, MtxObjIds)
                    Trans.Commit()
                End Using
            End If
        End If
    End Sub
    ''' <summary>
    ''' Converts each selected TEXT into its own MText in the current space and erases it; unlike
    ''' TextToMtextMulti, nothing is merged.
    ''' </summary>
    Public Sub TextToMtextSingle()
        SetCommandHelp(ActEdt, "")
        Dim FltrLst As New List(Of TypedValue)
        FltrLst.Add(New TypedValue(DxfCode.Start, "TEXT"))
        Dim SelFilter As New SelectionFilter(FltrLst.ToArray)
        Dim SelRes = ActEdt.GetSelection(SelFilter)
        If SelRes.Status = PromptStatus.OK Then
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim CurSpace As BlockTableRecord = Trans.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
                Dim SngText As ObjectId() = SelRes.Value.GetObjectIds
                For Each SngObjId In SngText
                    Dim SngObjText As DBText = Trans.GetObject(SngObjId, OpenMode.ForWrite)
                    Using SngObjMtext As New MText
                        MtextFromTextX(SngObjText, SngObjMtext)
                        CurSpace.AppendEntity(SngObjMtext)
                        Trans.AddNewlyCreatedDBObject(SngObjMtext, True)
                    End Using
                    ' Each original is erased right after its MText is appended, and everything is
                    ' committed together at the end.
                    SngObjText.Erase()
                Next
                Trans.Commit()
            End Using
        End If
    End Sub
End Module
