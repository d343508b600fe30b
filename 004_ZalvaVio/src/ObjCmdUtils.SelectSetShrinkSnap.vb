' Commands in this module build or change selections in the active drawing from user input. Four
' of them filter entities into the implied selection or change their properties: by closed-curve
' area, by the Z range of their extents, by a Normal vector that fails SupExtVector3d.IsNormal,
' and by copying the current layer, color, linetype and lineweight settings onto them. ShrinkWrap
' draws a temporary rectangle around model space objects, runs -BOUNDARY inside it, and then
' erases the rectangle and its traced copy. SnapOptions moves the vertices of the selected
' entities by one of three modes and saves its choices in the registry for the next run. Each
' command opens its own transaction and works through the shared ActEdt and ActDbs members.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports AcadApp = Autodesk.AutoCAD.ApplicationServices.Application
Imports AcadException = Autodesk.AutoCAD.Runtime.Exception

Imports DotNetSupp

Partial Public Module ObjCmdUtils

    ''' <summary>
    ''' Keeps only closed curves whose Area lies in the inclusive range [minimum, maximum] and makes
    ''' them the implied selection. For example, a closed circle of radius 1 has an area of about
    ''' 3.1416, so it is kept for the range 1 to 5 and dropped for the range 4 to 5.
    ''' </summary>
    Public Sub SelectByArea()

        SetCommandHelp(ActEdt, "")

        Dim PrmsSel As New PromptSelectionOptions
        Dim PrtSel As PromptSelectionResult = Nothing
        Dim PrtVal As PromptDoubleResult

        PrmsSel.MessageForAdding = vbLf & "DS> Objects to Evaluate: "
        PrtSel = ActEdt.GetSelection(PrmsSel)
        If PrtSel.Status <> PromptStatus.OK Then
            Exit Sub
        End If

        Dim ValMin As Double
        Dim ValMax As Double

        ' Zero and negative values are refused. The defaults 1E-08 and Double.MaxValue leave every
        ' positive area inside the range.
        Dim PrdMin As New PromptDoubleOptions(vbCrLf & "DS> Minimum Value:")
        With PrdMin
            .AllowZero = False
            .AllowNegative = False
            .AllowNone = True
            .DefaultValue = 1E-08
        End With
        PrtVal = ActEdt.GetDouble(PrdMin)
        If PrtVal.Status <> PromptStatus.OK Then
            Exit Sub
        Else
            ValMin = PrtVal.Value
        End If

        Dim PrdMax As New PromptDoubleOptions(vbCrLf & "DS> Maximum Value:")
        With PrdMax
            .AllowZero = False
            .AllowNegative = False
            .AllowNone = True
            .DefaultValue = Double.MaxValue
        End With
        PrtVal = ActEdt.GetDouble(PrdMax)
        If PrtVal.Status <> PromptStatus.OK Then
            Exit Sub
        Else
            ValMax = PrtVal.Value
        End If

        Dim ColCrv As New List(Of ObjectId)

        Dim IdsSet() As ObjectId = PrtSel.Value.GetObjectIds

        Dim DbsDrw As Database = AcadApp.DocumentManager.MdiActiveDocument.Database
        ' Entities are only read, so the transaction is never committed and is rolled back when it
        ' is disposed.
        Using TrnAct As Transaction = DbsDrw.TransactionManager.StartTransaction
            Dim IdEnt As ObjectId
            Dim EntEnt As Entity
            Dim CrvEnt As Curve
            For Each IdEnt In IdsSet
                EntEnt = TrnAct.GetObject(IdEnt, OpenMode.ForRead, False)
                Try
                    ' TryCast gives Nothing for entities that are not curves, so they are skipped
                    ' without an error, and open curves are skipped by the Closed test.
                    CrvEnt = TryCast(EntEnt, Curve)
                    Using CrvEnt
                        If CrvEnt IsNot Nothing Then
                            If CrvEnt.Closed Then
                                Dim CrvVal As Double = CrvEnt.Area
                                If CrvVal >= ValMin AndAlso _
                                      CrvVal <= ValMax Then
                                    ColCrv.Add(IdEnt)
                                End If
                            End If
                        End If
                    End Using
                Catch ex As AcadException

                End Try
            Next
            ' The selection is replaced only when something matched. If nothing matched, the
            ' command gives no message.
            If ColCrv.Count > 0 Then
                ActEdt.SetImpliedSelection(ColCrv.ToArray)
                ActEdt.WriteMessage(vbCr & "DS> Total of (" & _
                  ColCrv.Count.ToString & ") Objects Selected")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Keeps an entity only if its whole geometric extents lie between the two Z values. For
    ''' example, a line running from Z=0 to Z=5 is rejected for the range 0 to 3, because its
    ''' maximum Z of 5 is above 3.
    ''' </summary>
    Public Sub SelectByElev()

        SetCommandHelp(ActEdt, "")

        Dim PrmsSel As New PromptSelectionOptions
        Dim PrtSel As PromptSelectionResult = Nothing
        Dim PrtVal As PromptDoubleResult

        PrmsSel.MessageForAdding = vbLf & "DS> Objects to Evaluate: "
        PrtSel = ActEdt.GetSelection(PrmsSel)
        If PrtSel.Status <> PromptStatus.OK Then
            Exit Sub
        End If

        Dim ValMin As Double
        Dim ValMax As Double

        Dim PrdMin As New PromptDoubleOptions(vbCrLf & "DS> Minimum Value:")
        With PrdMin
            .AllowZero = True
            .AllowNegative = True
            .AllowNone = True
            ' Negative values and zero are allowed here. The defaults Double.MinValue and
            ' Double.MaxValue are the two ends of the Double range, so they do not limit the Z
            ' range.
            .DefaultValue = Double.MinValue
        End With
        PrtVal = ActEdt.GetDouble(PrdMin)
        If PrtVal.Status <> PromptStatus.OK Then
            Exit Sub
        Else
            ValMin = PrtVal.Value
        End If

        Dim PrdMax As New PromptDoubleOptions(vbCrLf & "DS> Maximum Value:")
        With PrdMax
            .AllowZero = True
            .AllowNegative = True
            .AllowNone = True
            .DefaultValue = Double.MaxValue
        End With
        PrtVal = ActEdt.GetDouble(PrdMax)
        If PrtVal.Status <> PromptStatus.OK Then
            Exit Sub
        Else
            ValMax = PrtVal.Value
        End If

        Dim ColObj As New List(Of ObjectId)

        Dim IdsSet() As ObjectId = PrtSel.Value.GetObjectIds

        Using TrnAct As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim IdEnt As ObjectId
            Dim EntEnt As Entity

            Dim CrvMax As Double
            Dim CrvMin As Double

            For Each IdEnt In IdsSet
                EntEnt = TrnAct.GetObject(IdEnt, OpenMode.ForRead, False)
                Try
                    ' GeometricExtents can throw for entities that have no extents. The catch
                    ' below skips such an entity and lets the loop go on.
                    CrvMin = EntEnt.GeometricExtents.MinPoint.Z
                    CrvMax = EntEnt.GeometricExtents.MaxPoint.Z
                    If (CrvMin >= ValMin) AndAlso _
                       (CrvMax <= ValMax) Then
                        ColObj.Add(IdEnt)
                    End If
                Catch ex As AcadException

                End Try
            Next
            If ColObj.Count > 0 Then
                ActEdt.SetImpliedSelection(ColObj.ToArray)
                ActEdt.WriteMessage(vbCr & "DS> Total of (" & _
                  ColObj.Count.ToString & ") Objects Selected")
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Looks at every entity in the active space and finds a property named "Normal" through
    ''' reflection. Entity types without that property are never collected. An entity is added when
    ''' SupExtVector3d.IsNormal rejects its vector.
    ''' </summary>
    Public Sub SelectNon()

        SetCommandHelp(ActEdt, "")

        Dim ColIds As New List(Of ObjectId)
        Dim EntObj As Entity
        Dim IdeObj As ObjectId
        Dim PifObj() As Reflection.PropertyInfo

        Dim VctNor As Vector3d
        Dim PifNor As Reflection.PropertyInfo

        Using TrnAct As Transaction = ActDbs.TransactionManager.StartTransaction
            For Each IdeObj In ActSpc()
                EntObj = IdeObj.GetObject(OpenMode.ForRead)
                PifObj = EntObj.GetType.GetProperties
                For Each PifNor In PifObj
                    If PifNor.Name = "Normal" Then
                        VctNor = CType(PifNor.GetValue(EntObj, Nothing), Vector3d)
                        If Not SupExtVector3d.IsNormal(VctNor) Then
                            ColIds.Add(IdeObj)
                        End If
                        ' The search stops at the first property named Normal, so each entity is
                        ' added at most once.
                        Exit For
                    End If
                Next
            Next
            TrnAct.Commit()
        End Using

        If ColIds.Count > 0 Then
            ActEdt.SetImpliedSelection(ColIds.ToArray)
            EchoString(ActEdt, "DS> Total of (" & _
                  ColIds.Count.ToString & ") Objects Selected", True)
        Else
            EchoString(ActEdt, "DS> No Qualifying Objects Found !!!", True)
        End If

    End Sub

    ''' <summary>
    ''' Copies the database's current color, layer, linetype, linetype scale and lineweight onto
    ''' each selected entity. Entities on locked layers are counted and left unchanged.
    ''' </summary>
    Public Sub SetCurrent()

        SetCommandHelp(ActEdt, "")

        Dim EntObj As Entity
        Dim IdsSel As List(Of ObjectId)
        Dim LteLck As LayerTableRecord
        Dim PrsSel As PromptSelectionResult = ActEdt.GetSelection
        Dim TypCnt As Integer
        With PrsSel
            If .Status <> PromptStatus.OK Then Exit Sub
            TypCnt = 0
            IdsSel = New List(Of ObjectId)(.Value.GetObjectIds)
        End With
        Using TrnAct As Transaction = ActDbs.TransactionManager.StartTransaction()
            For Each IdaSel As ObjectId In IdsSel
                ' Passing True as the last argument opens the entity for write even when its layer
                ' is locked. This lets the loop read its layer and decide for itself whether to
                ' skip it.
                EntObj = IdaSel.GetObject(OpenMode.ForWrite, False, True)
                ' The layer is read here, before LayerId is reassigned below, so the lock test
                ' uses the entity's original layer.
                LteLck = EntObj.LayerId.GetObject(OpenMode.ForRead)
                If Not LteLck.IsLocked Then
                    EntObj.Color = ActDbs.Cecolor
                    EntObj.LayerId = ActDbs.Clayer
                    EntObj.LinetypeId = ActDbs.Celtype
                    EntObj.LinetypeScale = ActDbs.Celtscale
                    EntObj.LineWeight = ActDbs.Celweight
                Else
                    TypCnt += 1
                End If
            Next
            TrnAct.Commit()
        End Using
        If TypCnt > 0 Then
            EchoString(ActEdt, "DS> Total of (" & _
                  TypCnt.ToString & ") Locked Objects Ignored !!!", True)
        End If

    End Sub

    ''' <summary>
    ''' Draws a closed rectangle around the model space objects in the selection and runs -BOUNDARY
    ''' at a point inside it. It then erases the traced polyline whose area equals the rectangle's
    ''' area, and the rectangle itself, so only the other boundaries that -BOUNDARY produced remain.
    ''' </summary>
    Public Sub ShrinkWrap()

        SetCommandHelp(ActEdt, "")

        ActEdt.WriteMessage(vbLf & "DS> Select Model Space Objects ...")
        Dim PrsSel As PromptSelectionResult = ActEdt.GetSelection

        If PrsSel.Status <> PromptStatus.OK Then Exit Sub

        Dim ExtGrp As New Extents3d
        Dim HasExt As Boolean = False
        Dim IdeOut As ObjectId = ObjectId.Null
        Dim PlyOut As Polyline

        Using TrnAct As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim BtrAct As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
            Dim EntObj As Entity
            For Each IdeObj As ObjectId In PrsSel.Value.GetObjectIds
                EntObj = IdeObj.GetObject(OpenMode.ForRead)
                ' Objects owned by other blocks are ignored. The first match initializes ExtGrp,
                ' and later matches enlarge it through AddExtents.
                If EntObj.OwnerId = BtrAct.ObjectId Then
                    If HasExt Then ExtGrp.AddExtents(EntObj.GeometricExtents) Else ExtGrp = EntObj.GeometricExtents : HasExt = True
                End If
            Next
            ' The extents are widened by ExpandBy before the rectangle is made from their 2D
            ' corner points. ExtGrp now holds these widened extents, and the pick point below is
            ' taken from them.
            ExtGrp = SupExtExtents3d.ExpandBy(ExtGrp, 1.1)
            Dim LstPnt As List(Of Point3d) = SupExtExtents3d.Points2D(ExtGrp)
            PlyOut = SupExtBlockRec.AddLwPolyline(BtrAct, LstPnt, Nothing)
            With PlyOut
                .Closed = True
            End With
            IdeOut = PlyOut.ObjectId
            TrnAct.Commit()
        End Using

        DotNetSupp.GenSystem.DoEvents()

        ' The pick point lies one unit right of and one unit above the rectangle's lower-left
        ' corner, so it falls inside the rectangle.
        Dim PntBse As Point3d = SupExtExtents3d.LowerLeft(ExtGrp)
        Dim PntMod As Point3d
        Dim VctTmp As New Vector3d(1.0#, 1.0#, 0.0#)
        PntMod = PntBse.Add(VctTmp)

        Using TrnNew As Transaction = ActDbs.TransactionManager.StartTransaction
            ' Zooms to the extents only when the current view does not already enclose them, so
            ' the rectangle is on screen when BOUNDARY examines the area around the pick point.
            If Not SupExtExtents3d.Encloses(CurrExtents(ActEdt), ExtGrp, False) Then
                ZoomWindow(ActEdt, ExtGrp.MinPoint, ExtGrp.MaxPoint, 0.05!)
            End If
            ' The last object id is recorded before the command runs, so that NewObjectIds can
            ' return only the objects that -BOUNDARY creates.
            Dim IdeFst As ObjectId = LastObjectId(ActDbs)
            AcadApp.SetSystemVariable("CMDECHO", 0)
            ' The buffer holds the command name, the pick point and an empty string, which ends
            ' the command's point prompt.
            Using RbfCmd As New ResultBuffer
                RbfCmd.Add(New TypedValue(5005, "_-BOUNDARY"))
                RbfCmd.Add(New TypedValue(5009, PntMod))
                RbfCmd.Add(New TypedValue(5005, ""))
                RunCommand(RbfCmd)
            End Using
            AcadApp.SetSystemVariable("CMDECHO", 1)
            Dim IdsNew As List(Of ObjectId) = NewObjectIds(ActDbs, IdeFst, Nothing)
            Dim PlyBse As Polyline = IdeOut.GetObject(OpenMode.ForWrite)
            For Each IdeNew As ObjectId In IdsNew
                Dim EntObj As Entity = IdeNew.GetObject(OpenMode.ForWrite)
                If TypeOf EntObj Is Polyline Then
                    Dim PlyCrv As Polyline = CType(EntObj, Polyline)
                    With PlyCrv
                        ' The outer boundary that is traced duplicates the rectangle, so it is
                        ' recognized by an area equal to the rectangle's within 1E-08 and erased.
                        If GenDouble.FuzzEqual(.Area, PlyBse.Area, 0.00000001) Then
                            .Erase()
                        End If
                    End With
                End If
            Next
            PlyBse.Erase()
            TrnNew.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Asks for a snap mode, Adjacent, Ends or Grid, and remembers it under "PriOpt" in the
    ''' registry. It then moves the vertices of every selected entity by that mode and writes the
    ''' points back only for entities whose vertices were adjusted.
    ''' </summary>
    Public Sub SnapOptions()

        SetCommandHelp(ActEdt, "")

        Dim KeyReg As String = "ObjSnpOpt"

        Dim PrtKey As New PromptKeywordOptions(vbCrLf & "DS> Option: ")
        With PrtKey.Keywords
            .Add("Adjacent")
            .Add("Ends")
            .Add("Grid")
            ' The default keyword is the one stored by the previous run, or "Grid" on the first
            ' run.
            .Default = CStr(GenRegistry.RegGetValue("ZalvaVio", KeyReg, "PriOpt", "Grid"))
        End With
        Dim OptRes As PromptResult = ActEdt.GetKeywords(PrtKey)

        If OptRes.Status = PromptStatus.OK Or OptRes.Status = PromptStatus.Keyword Then
            GenRegistry.RegPutValue("ZalvaVio", KeyReg, "PriOpt", OptRes.StringResult)
            Dim ColTvs As New List(Of TypedValue)
            With ColTvs
                ' The "*" start filter matches any entity type, so the filter lets every object
                ' through.
                .Add(New TypedValue(DxfCode.Start, "*"))
            End With
            Dim FltRes As New SelectionFilter(ColTvs.ToArray)
            Dim PrsRes As PromptSelectionResult = ActEdt.GetSelection(FltRes)
            If PrsRes.Status = PromptStatus.OK Then
                Dim RdsObj As Double = 0.0#
                Dim PntPck As New Point3d()
                Dim CapSet As Boolean = False
                ' GRIDUNIT is read before the mode is known, because both the Grid message and the
                ' Grid rounding use it.
                Dim GrdVal As Object = AcadApp.GetSystemVariable("GRIDUNIT")
                Dim GrdUnt As Point2d = CType(GrdVal, Point2d)
                Select Case OptRes.StringResult
                    Case "Adjacent"
                        Dim PrdRad As New PromptDistanceOptions("DS> Search Radius: ")
                        With PrdRad
                            ' The last radius entered is stored under "RadVal" and offered again
                            ' as the default, with 1.0 used the first time.
                            .DefaultValue = CType(GenRegistry.RegGetValue("ZalvaVio", KeyReg, "RadVal", 1.0#), System.Double)
                            .Only2d = True
                        End With
                        Dim PrtRad As PromptDoubleResult = ActEdt.GetDistance(PrdRad)
                        If PrtRad.Status = PromptStatus.OK Then
                            GenRegistry.RegPutValue("ZalvaVio", KeyReg, "RadVal", PrtRad.Value)
                            RdsObj = PrtRad.Value
                            CapSet = True
                        End If
                    Case "Ends"
                        Dim PrdPnt As New PromptPointOptions("DS> Pick Point:")
                        Dim PrpPnt As PromptPointResult = _
                         ActEdt.GetPoint(PrdPnt)
                        If PrpPnt.Status = PromptStatus.OK Then
                            PntPck = PrpPnt.Value
                            CapSet = True
                        End If
                    Case "Grid"
                        EchoString(ActEdt, "DS> Grid Settings - X: " & _
                                  GrdUnt.X.ToString & "   Y: " & GrdUnt.Y.ToString, True)
                        EchoString(ActEdt, "DS> Use GRID command to make changes!", True)
                        CapSet = True
                End Select
                ' CapSet stays False when the radius or point prompt is cancelled, so nothing is
                ' changed. The chosen mode has already been saved by then.
                If CapSet Then
                    Using TrnSet As Transaction = ActDbs.TransactionManager.StartTransaction
                        Dim PrdVtx As Boolean
                        For Each IdeObj As ObjectId In PrsRes.Value.GetObjectIds
                            PrdVtx = False             ' True if Vertex adjusted
                            Dim EntObj As Entity = IdeObj.GetObject(OpenMode.ForRead)
                            Dim LstPnt As List(Of Point3d) = SupExtTransform.GetPoints(IdeObj)
                            For IdxPnt As Int32 = 0 To LstPnt.Count - 1
                                Dim PntLst As Point3d = LstPnt.Item(IdxPnt)
                                Select Case OptRes.StringResult
                                    Case "Adjacent"
                                        Dim LstPla As New List(Of Point3d)
                                        Dim RdiPlc As Double = 0.0#
                                        ' RdiPlc runs 0, 15, …, 360, giving 25 PntPolar points.
                                        ' The last point repeats the first, which closes the
                                        ' crossing polygon.
                                        Do
                                            LstPla.Add(SupExtMath.PntPolar(PntLst, RdiPlc, RdsObj, 0.0#))
                                            RdiPlc += 15.0#
                                        Loop While RdiPlc <= 360.0#
                                        Dim ColAdj As New List(Of TypedValue)
                                        With ColAdj
                                            .Add(New TypedValue(DxfCode.Start, "CIRCLE,INSERT,POINT"))
                                        End With
                                        Dim FltAdj As New SelectionFilter(ColAdj.ToArray)
                                        ' The selection is limited to circles, block inserts and
                                        ' points inside the polygon around the current vertex.
                                        Dim PrsAdj As PromptSelectionResult = _
                                          ActEdt.SelectCrossingPolygon(SupExtPntCollection.ToCollection(LstPla), FltAdj)
                                        If PrsAdj.Status = PromptStatus.OK Then
                                            Dim DstTmp As Double
                                            Dim DstRes As Double = System.Double.MaxValue
                                            For Each IdeInt As ObjectId In PrsAdj.Value.GetObjectIds
                                                ' The entity being edited is excluded. Each other
                                                ' entity's first point is compared, and the nearest
                                                ' one closer than the radius becomes the new vertex.
                                                ' For example, with a radius of 1, candidates 0.4
                                                ' and 0.7 away both qualify and the one 0.4 away
                                                ' wins.
                                                If Not IdeInt.Equals(IdeObj) Then
                                                    Dim LstVtx As List(Of Point3d) = SupExtTransform.GetPoints(IdeInt)
                                                    DstTmp = SupExtMath.Distance(PntLst, LstVtx(0), False)
                                                    If DstTmp < RdsObj AndAlso _
                                                       DstTmp < DstRes Then
                                                        PntLst = LstVtx(0)
                                                        DstRes = DstTmp
                                                        PrdVtx = True
                                                    End If
                                                End If
                                            Next
                                        End If
                                    Case "Ends"
                                        ' Only the two end vertices can move. An end moves to the
                                        ' picked point when it is strictly closer to it than the
                                        ' other end is. With equal distances, neither end moves.
                                        If IdxPnt = 0 Then
                                            If SupExtMath.Distance(SupExtPoint3d.First(LstPnt), PntPck, False) < _
                                               SupExtMath.Distance(SupExtPoint3d.Last(LstPnt), PntPck, False) Then
                                                PntLst = PntPck
                                                PrdVtx = True
                                            End If
                                        ElseIf IdxPnt = LstPnt.Count - 1 Then
                                            ' LstPnt(0) has already been written back by this
                                            ' point. If the first vertex moved to the pick, its
                                            ' distance is 0, so the last vertex cannot also move.
                                            ' For a list of one point, the first and last are the
                                            ' same point, so the vertex never moves.
                                            If SupExtMath.Distance(SupExtPoint3d.Last(LstPnt), PntPck, False) < _
                                               SupExtMath.Distance(SupExtPoint3d.First(LstPnt), PntPck, False) Then
                                                PntLst = PntPck
                                                PrdVtx = True
                                            End If
                                        End If
                                    Case "Grid"
                                        ' The coordinate is rounded with the positive and with the
                                        ' negative grid unit, and whichever result is nearer to
                                        ' the original is kept. Z is not changed, and PrdVtx is
                                        ' always set, so every selected object is rewritten in
                                        ' Grid mode.
                                        Dim DblP1X As Double = GenDouble.RoundBy(PntLst.X, 0.0# + GrdUnt.X)
                                        Dim DblP1Y As Double = GenDouble.RoundBy(PntLst.Y, 0.0# + GrdUnt.Y)
                                        Dim DblP2X As Double = GenDouble.RoundBy(PntLst.X, 0.0# - GrdUnt.X)
                                        Dim DblP2Y As Double = GenDouble.RoundBy(PntLst.Y, 0.0# - GrdUnt.Y)
                                        Dim DblOutX As Double = CDbl(IIf(System.Math.Abs(PntLst.X - DblP1X) < System.Math.Abs(PntLst.X - DblP2X), DblP1X, DblP2X))
                                        Dim DblOutY As Double = CDbl(IIf(System.Math.Abs(PntLst.Y - DblP1Y) < System.Math.Abs(PntLst.Y - DblP2Y), DblP1Y, DblP2Y))
                                        PntLst = New Point3d(DblOutX, DblOutY, PntLst.Z)
                                        PrdVtx = True
                                End Select
                                ' Each vertex is stored back even when it is unchanged, so the
                                ' list passed to SetPoints keeps every vertex in its order.
                                LstPnt(IdxPnt) = PntLst
                            Next
                            ' Objects where no vertex was adjusted are not written.
                            If PrdVtx Then SupExtTransform.SetPoints(IdeObj, LstPnt, 1.0#)
                        Next
                        TrnSet.Commit()
                    End Using
                End If
            End If
        End If
    End Sub

End Module
