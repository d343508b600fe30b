Imports Bricscad.ApplicationServices
Imports Bricscad.Runtime
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports DotNetSupp

Partial Public Module ObjCmdUtils

    ' OBJECTS
    ' INQUIRE - OBJECT ALIGN STACK
    ' Aligns and Stacks selected objects
    '
    ' Revision History
    ' 00.00.00 - 12-12-2009 - added parameters
    '***************************************************************************
    Public Sub AlignStack()
        ' set command name and help file reference
        SetCommandHelp(ActEdt, "")

        ' active command registry entry
        Dim ActCmd As String = "ObjAliStk"
        ' flag for command termination
        Dim HaltCmd As Boolean = False
        ' set default horizontal alignment
        Dim HorAli As String = RegGetValue("ZalvaVio", ActCmd, "HorAli", "Left")
        ' set default vertical alignment
        Dim VerAli As String = RegGetValue("ZalvaVio", ActCmd, "VerAli", "None")
        ' set default gap value
        Dim GapVal As Double = RegGetValue("ZalvaVio", ActCmd, "GapVal", 1.0)
        ' process loop
        Do Until HaltCmd
            ' list values
            EchoString(ActEdt, "DS> " & "Horz:" & "[" & HorAli & "] " & _
                                         "Vert:" & "[" & VerAli & "] " & _
                                          "Gap:" & "[" & GapVal.ToString("0.00") & "]", True)
            ' build the prompt for options
            Dim PrmKeyOpt As New PromptKeywordOptions(vbCrLf & "DS> Option:")
            ' set the allowed options (keyword list)
            With PrmKeyOpt
                .Keywords.Add("Align")
                .Keywords.Add("Gap")
                .Keywords.Add("Horz")
                .Keywords.Add("Stack")
                .Keywords.Add("Vert")
                ' Only Align and Stack store TopOpt, so the default is the last action run, not
                ' the last setting changed.
                .Keywords.Default = RegGetValue("ZalvaVio", ActCmd, "TopOpt", "Align")
            End With
            ' get entity into selection set
            Dim PrmKeyRes As PromptResult = ActEdt.GetKeywords(PrmKeyOpt)
            ' respond to selection response
            Select Case PrmKeyRes.Status
                Case PromptStatus.OK
                    Select Case PrmKeyRes.StringResult
                        Case "Align"
                            ' initialize command
                            RegPutValue("ZalvaVio", ActCmd, "TopOpt", "Align")
                            ' With both axes set to None every offset would be zero, so the
                            ' selection is not requested.
                            If Not HorAli.Equals("None") OrElse Not VerAli.Equals("None") Then
                                ' list of filter object types
                                Dim FilType As New List(Of TypedValue)
                                ' add object type to supported entities
                                FilType.Add(New TypedValue(DxfCode.Start, "*"))
                                ' write a message to the command window
                                ActEdt.WriteMessage(vbLf & "DS> Select Objects ...")
                                ' create a new filter for selection
                                Dim SelFil As New SelectionFilter(FilType.ToArray)
                                ' get entities into selection set
                                Dim PmtSelRes As PromptSelectionResult = ActEdt.GetSelection(SelFil)
                                ' check selection status
                                If PmtSelRes.Status = PromptStatus.OK Then
                                    ' The combined box is finished in a first pass before anything
                                    ' moves, so every object is measured against the same
                                    ' reference. If moves happened during this pass, the box would
                                    ' shift partway through.
                                    Dim Extents As New Extents3d
                                    ' get the active transaction
                                    Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                                        ' for each entity in selection set
                                        For Each ObjId As ObjectId In PmtSelRes.Value.GetObjectIds
                                            ' Objects are only read here. The second pass opens
                                            ' each one for write in the same transaction.
                                            Dim AcEntity As Entity = ObjId.GetObject(OpenMode.ForRead)
                                            ' The first object starts the extents, which are not at the origin.
                                            If ObjId = PmtSelRes.Value.GetObjectIds(0) Then Extents = AcEntity.GeometricExtents Else Extents.AddExtents(AcEntity.GeometricExtents)
                                        Next
                                        ' Process objects
                                        For Each EntId As ObjectId In PmtSelRes.Value.GetObjectIds
                                            ' Offsets start at zero, so an axis set to None, or
                                            ' any unlisted value, never moves that coordinate.
                                            Dim AliVec As New Vector3d
                                            Dim Xdis As Double = 0
                                            Dim Ydis As Double = 0
                                            Dim AcEntity As Entity = (EntId.GetObject(OpenMode.ForWrite))
                                            Dim ObjExt As Extents3d = AcEntity.GeometricExtents
                                            Select Case HorAli
                                                Case "Left"
                                                    ' Example: if the combined box starts at X 0 and
                                                    ' this object starts at X 5, Xdis is -5 and the
                                                    ' object's left edge moves onto X 0. An axis left at
                                                    ' None keeps its zero offset.
                                                    Xdis = (Extents.MinPoint.X - ObjExt.MinPoint.X)
                                                Case "Center"
                                                    ' Example: a combined centre X of 10 and an object
                                                    ' centre X of 4 move the object by 6.
                                                    Xdis = (Extents.Center.X - ObjExt.Center.X)
                                                Case "Right"
                                                    Xdis = (Extents.MaxPoint.X - ObjExt.MaxPoint.X)
                                            End Select
                                            Select Case VerAli
                                                Case "Top"
                                                    ' A positive Ydis moves the object up until its top
                                                    ' edge meets the combined top.
                                                    Ydis = (Extents.MaxPoint.Y - ObjExt.MaxPoint.Y)
                                                Case "Middle"
                                                    Ydis = (Extents.Center.Y - ObjExt.Center.Y)
                                                Case "Bottom"
                                                    Ydis = (Extents.MinPoint.Y - ObjExt.MinPoint.Y)
                                            End Select
                                            ' Objects that already sit on the alignment line are
                                            ' not transformed.
                                            If Math.Abs(Xdis) > 0 OrElse _
                                               Math.Abs(Ydis) > 0 Then
                                                AliVec = New Vector3d(Xdis, Ydis, 0.0)
                                                AcEntity.TransformBy(Matrix3d.Displacement(AliVec))
                                            End If
                                        Next
                                        ' terminate the active transaction
                                        Trans.Commit()
                                    End Using
                                End If
                            Else
                                EchoString(ActEdt, "DS> Horz/Vert Both Set to None !!!", True)
                            End If
                            ' Align and Stack end the command. Horz, Vert and Gap only change a
                            ' setting and return to this prompt, which echoes the new values
                            ' first.
                            HaltCmd = True
                        Case "Horz"
                            Dim PrmKeyOptHor As New PromptKeywordOptions(vbCrLf & "DS> Horz:")
                            With PrmKeyOptHor
                                .Keywords.Add("Left")
                                .Keywords.Add("Center")
                                .Keywords.Add("Right")
                                .Keywords.Add("None")
                                .Keywords.Default = HorAli
                            End With
                            ' get entity into selection set
                            Dim PrmKeyResHor As PromptResult = ActEdt.GetKeywords(PrmKeyOptHor)
                            ' respond to selection response
                            If Not (PrmKeyResHor.Status = PromptStatus.OK) Then Exit Select
                            HorAli = PrmKeyResHor.StringResult
                            ' The new setting is saved for the next run and shown by the echo on
                            ' the next pass.
                            RegPutValue("ZalvaVio", ActCmd, "HorAli", HorAli)
                        Case "Gap"
                            Dim PrmDblOptGap As New PromptDoubleOptions(vbCrLf & "DS> Gap Value:")
                            With PrmDblOptGap
                                ' Zero is accepted and stacks objects edge to edge. Negative gaps
                                ' are refused at the prompt.
                                .AllowNegative = False
                                .DefaultValue = GapVal
                            End With
                            ' get value from prompt request
                            Dim PrmDblGap As PromptDoubleResult = ActEdt.GetDouble(PrmDblOptGap)
                            ' check result
                            If Not (PrmDblGap.Status = PromptStatus.OK) Then Exit Select
                            ' assign base height value
                            GapVal = PrmDblGap.Value
                            ' The gap is saved so the next run starts with it.
                            RegPutValue("ZalvaVio", ActCmd, "GapVal", GapVal)
                        Case "Stack"
                            RegPutValue("ZalvaVio", ActCmd, "TopOpt", "Stack")
                            ' list of filter object types
                            Dim FilType As New List(Of TypedValue)
                            ' add object type to supported entities
                            FilType.Add(New TypedValue(DxfCode.Start, "*"))
                            ' write a message to the command window
                            ActEdt.WriteMessage(vbLf & "DS> Select Objects ...")
                            ' create a new filter for selection
                            Dim SelFil As New SelectionFilter(FilType.ToArray)
                            ' get entities into selection set
                            Dim PmtSelRes As PromptSelectionResult = ActEdt.GetSelection(SelFil)
                            ' check selection status
                            If PmtSelRes.Status = PromptStatus.OK Then
                                ' initialize extents
                                Dim Extents As New Extents3d
                                ' get the active transaction
                                Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                                    ' for each entity in selection set
                                    For Each ObjId As ObjectId In PmtSelRes.Value.GetObjectIds
                                        ' Get the entity for read
                                        Dim AcEntity As Entity = ObjId.GetObject(OpenMode.ForRead)
                                        ' All selected extents are merged, so TopLeft below refers
                                        ' to the whole selection.
                                        ' The first object starts the extents, which are not at the origin.
                                        If ObjId = PmtSelRes.Value.GetObjectIds(0) Then Extents = AcEntity.GeometricExtents Else Extents.AddExtents(AcEntity.GeometricExtents)
                                    Next
                                    ' get top left extent point
                                    Dim TopLeft As Point3d = Extents.UpperLeft
                                    ' build list of entities and heights
                                    Dim EntLst As New List(Of KeyValuePair(Of Double, ObjectId))
                                    ' Keys are TopLeft.Y minus each object's UpperLeft.Y, so the
                                    ' sorted list returns objects in order of how far that
                                    ' point sits below the combined one. Objects with the same
                                    ' key are all kept.
                                    For Each ObjId As ObjectId In PmtSelRes.Value.GetObjectIds
                                        Dim AcEntity As Entity = ObjId.GetObject(OpenMode.ForRead)
                                        Dim HgtPnt As Double = TopLeft.Y - AcEntity.GeometricExtents.UpperLeft.Y
                                        EntLst.Add(New KeyValuePair(Of Double, ObjectId)(HgtPnt, ObjId))
                                    Next
                                    EntLst.Sort(Function(a, b) a.Key.CompareTo(b.Key))
                                    ' set initial value to zero
                                    Dim DeltaSum As Double = 0
                                    ' process stacked alignment
                                    For Each HgtEnt As KeyValuePair(Of Double, ObjectId) In EntLst
                                        Dim AcEntity As Entity = HgtEnt.Value.GetObject(OpenMode.ForWrite)
                                        ' DeltaSum holds the height and gap already taken by the
                                        ' objects placed above. Moving by Key - DeltaSum puts this
                                        ' object's top that far below the common top. For example,
                                        ' a first object with key 0, height 2 and gap 1 leaves
                                        ' DeltaSum at 3, so a second object with key 10 moves up
                                        ' by 7. An object already at its place stays there
                                        ' but still adds its height and the gap.
                                        If HgtEnt.Key <> DeltaSum Then
                                            Dim YDis As Double = HgtEnt.Key - DeltaSum
                                            Dim AliVec As New Vector3d(0, YDis, 0)
                                            AcEntity.TransformBy(Matrix3d.Displacement(AliVec))
                                        End If
                                        ' Height is read after the move. A pure displacement does
                                        ' not change it, so the stacking total is the same either
                                        ' way.
                                        DeltaSum += AcEntity.GeometricExtents.Height
                                        DeltaSum += GapVal
                                    Next
                                    ' terminate the active transaction
                                    Trans.Commit()
                                End Using
                            End If
                            ' Stack ends the command even when the selection was cancelled.
                            HaltCmd = True
                        Case "Vert"
                            Dim PrmKeyOptVer As New PromptKeywordOptions(vbCrLf & "DS> Vert:")
                            With PrmKeyOptVer
                                .Keywords.Add("Top")
                                .Keywords.Add("Middle")
                                .Keywords.Add("Bottom")
                                .Keywords.Add("None")
                                .Keywords.Default = VerAli
                            End With
                            ' get entity into selection set
                            Dim PrmKeyResVer As PromptResult = ActEdt.GetKeywords(PrmKeyOptVer)
                            ' respond to selection response
                            If Not (PrmKeyResVer.Status = PromptStatus.OK) Then Exit Select
                            VerAli = PrmKeyResVer.StringResult
                            ' The new setting is saved for the next run and shown by the echo on
                            ' the next pass.
                            RegPutValue("ZalvaVio", ActCmd, "VerAli", VerAli)
                    End Select
                Case Else
                    ' Cancel, or any status other than OK, ends the loop without changing
                    ' anything.
                    HaltCmd = True
            End Select
        Loop
    End Sub

    ' OBJECTS
    ' MODIFY - OBJECT BREAK AT POINT
    ' This routine tests a point to see if it falls on a curve within
    ' a tolerance and if it does, the curve is broken at the point.
    '
    ' Revision History
    ' 01.00.00 - 11-01-2009
    ' 02.00.00 - 01-04-2011 - renamed CurveBreakAvg as BreakAtAvg
    '***************************************************************************
    Public Sub BreakAtPoint()
        ' set command name and help file reference
        SetCommandHelp(ActEdt, "")
        ' active command registry entry
        Dim ActCmd As String = "ObjBrkPnt"
        ' build the prompt for options
        Dim PrmKeyOpt As New PromptKeywordOptions(vbCrLf & "DS> Specify Break Point:")
        ' set the allowed options (keyword list)
        With PrmKeyOpt
            .Keywords.Add("Delete")
            .Keywords.Add("Pick")
            .Keywords.Add("End")
            .Keywords.Add("Mid")
            ' The default is the option chosen last time, read from the registry.
            .Keywords.Default = RegGetValue("ZalvaVio", ActCmd, "PriOpt", "Pick")
        End With
        ' get entity into selection set
        Dim PrmKeyRes As PromptResult = ActEdt.GetKeywords(PrmKeyOpt)
        ' respond to selection response
        If PrmKeyRes.Status <> PromptStatus.OK Then Exit Sub
        ' The choice is saved before the object is picked, so it is remembered even if the pick is
        ' cancelled.
        RegPutValue("ZalvaVio", ActCmd, "PriOpt", PrmKeyRes.StringResult)
        ' build the prompt request
        Dim PrmEntOp As New PromptEntityOptions(vbCrLf & "DS> Select Object to Break:")
        ' trim reject message
        PrmEntOp.SetRejectMessage(vbCrLf & "Select only linear objects !!!")
        ' get entity into Select Object to Break
        Dim PrmEntRes As PromptEntityResult = ActEdt.GetEntity(PrmEntOp)
        ' respond to selection response
        If PrmEntRes.Status <> PromptStatus.OK Then Exit Sub
        ' get the active transaction
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            ' initialize list of breaks
            Dim BrkLst As New List(Of Point3d)
            ' consider prompt result
            Select Case PrmKeyRes.StringResult
                ' Delete breaks at the picked point just as Pick does. The portion to erase is
                ' requested only after this transaction commits.
                Case "Pick", "Delete"
                    ' add break to list
                    BrkLst.Add(PrmEntRes.PickedPoint)
                Case "End"
                    ' add break to list
                    BrkLst.Add(ActEdt.Snap("_END", PrmEntRes.PickedPoint))
                Case "Mid"
                    ' add break to list
                    BrkLst.Add(ActEdt.Snap("_MID", PrmEntRes.PickedPoint))
            End Select
            ' test for successful curve break
            If SupExtEntity.Break(PrmEntRes.ObjectId.GetObject(OpenMode.ForWrite), _
                     BrkLst, _
                     False).Count = 0 Then
                EchoString(ActEdt, "DS> Error Breaking Selected Object !!!", True)
            Else
            ' erase the original object from the database
            ObjectErase(ActDbs, PrmEntRes.ObjectId)
            End If
            ' terminate the active transaction
            Trans.Commit()
        End Using
        ' request for portion to delete
        If PrmKeyRes.StringResult = "Delete" Then
            ' build the prompt request
            Dim PrmEntDel As New PromptEntityOptions(vbCrLf & "DS> Select Portion to Delete:")
            ' trim reject message
            PrmEntDel.SetRejectMessage(vbCrLf & "Delect only linear objects !!!")
            ' get entity into Select Object to Break
            Dim PrmEntDelRes As PromptEntityResult = ActEdt.GetEntity(PrmEntDel)
            ' respond to selection response
            If Not PrmEntDelRes.Status = PromptStatus.OK Then Exit Sub
            ' get the active transaction
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                ' erase the original object from the database
                ObjectErase(ActDbs, PrmEntDelRes.ObjectId)
                ' terminate the active transaction
                Trans.Commit()
            End Using
        End If
    End Sub

    ' OBJECTS
    ' MODIFY - OBJECT BREAK DIVIDE
    ' This routine breaks the selected line curve according to a number
    ' input by the user, named diviser, this number of
    ' segments is created along the line curve
    '
    ' Revision History
    ' 01.00.00 - 11-01-2009
    '***************************************************************************
    Public Sub BreakDivide()
        ' set command name and help file reference
        SetCommandHelp(ActEdt, "")
        ' build the prompt request
        Dim PrmEntOp As New PromptEntityOptions(vbCrLf & "DS> Select Object to Break:")
        ' trim reject message
        PrmEntOp.SetRejectMessage(vbCrLf & "Select only linear objects !!!")
        ' get entity into Select Object to Break
        Dim PrmEntRes As PromptEntityResult = ActEdt.GetEntity(PrmEntOp)
        ' respond to selection response
        If PrmEntRes.Status <> PromptStatus.OK Then Exit Sub
        ' build the prompt request
        Dim PrmIntOp As New PromptIntegerOptions(vbCrLf & "DS> Number of Segments:")
        ' set default value
        PrmIntOp.DefaultValue = 10
        ' get entity into Select Object to Break
        Dim PrmIntRes As PromptIntegerResult = ActEdt.GetInteger(PrmIntOp)
        ' respond to selection response
        If PrmIntRes.Status <> PromptStatus.OK Then Exit Sub
        ' get the active transaction
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            ' get the selected object
            Dim AcEntity As Entity = PrmEntRes.ObjectId.GetObject(OpenMode.ForWrite)
            ' check if object is curve
            If IsLinear(AcEntity) Then
                ' initialize list of breaks
                Dim BrkLst As New List(Of Point3d)
                ' IsLinear has already passed, so the entity is taken as a Curve. Breaks fall
                ' every TotLen / n along the 2D length and stop one step before the end. For
                ' example, a length of 100 with 4 segments breaks at 25, 50 and 75, giving 4
                ' pieces.
                Dim AcCurve As Curve = AcEntity
                ' get total length of selected object
                Dim TotLen As Double = AcCurve.Length2D
                ' calculate modulo to break
                Dim BrkMod As Double = TotLen / PrmIntRes.Value
                ' for all breaks within the total length
                For brk As Integer = 1 To PrmIntRes.Value - 1
                    ' add break to list
                    BrkLst.Add(AcCurve.GetPointAtDist(BrkMod * brk))
                Next
                ' flag successful break
                If SupExtEntity.Break(AcEntity, BrkLst, False).Count > 0 Then
                    ' erase the original object from the database
                    AcEntity.Erase()
                Else
                    ' write message to let user know nothing selected
                    EchoString(ActEdt, "DS> Error Breaking Selected Object !!!", True)
                End If
            Else
                ' write message to let user know nothing selected
                EchoString(ActEdt, "DS> Select Object Was Not Linear !!!", True)
            End If
            ' terminate the active transaction
            Trans.Commit()
        End Using
    End Sub

    ' OBJECTS
    ' MODIFY - OBJECT BREAK MEASURE
    ' This routine breaks the selected line curve according to the
    ' requested length (defaults to 10) input by the user, named measure
    '
    ' Revision History
    ' 01.00.00 - 11-01-2009
    '***************************************************************************
    Public Sub BreakMeasure()
        ' set command name and help file reference
        SetCommandHelp(ActEdt, "")
        ' build the prompt request
        Dim PrmEntOp As New PromptEntityOptions(vbCrLf & "DS> Select Object to Break:")
        ' trim reject message
        PrmEntOp.SetRejectMessage(vbCrLf & "Select only linear objects !!!")
        ' get entity into Select Object to Break
        Dim PrmEntRes As PromptEntityResult = ActEdt.GetEntity(PrmEntOp)
        ' respond to selection response
        If PrmEntRes.Status <> PromptStatus.OK Then Exit Sub
        ' build the prompt request
        Dim PrmDblOp As New PromptDoubleOptions(vbCrLf & "DS> Length of Segments:")
        ' set default value
        PrmDblOp.DefaultValue = 10.0
        ' a zero length would never advance
        PrmDblOp.AllowZero = False
        ' get entity into Select Object to Break
        Dim PrmDblRes As PromptDoubleResult = ActEdt.GetDouble(PrmDblOp)
        ' respond to selection response
        If PrmDblRes.Status <> PromptStatus.OK Then Exit Sub
        ' get the active transaction
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            ' get the selected object
            Dim AcEntity As Entity = PrmEntRes.ObjectId.GetObject(OpenMode.ForWrite)
            ' check if object is curve
            If IsLinear(AcEntity) Then
                ' initialize list of breaks
                Dim BrkLst As New List(Of Point3d)
                ' Breaks fall every BrkMod up to and including TotLen. A length of 100 with 30
                ' breaks at 30, 60 and 90 and leaves a last piece of 10. With 25, the last
                ' requested point is the curve's end.
                Dim AcCurve As Curve = AcEntity
                ' get total length of selected object
                Dim TotLen As Double = AcCurve.Length2D
                ' get length to break by
                Dim BrkMod As Double = PrmDblRes.Value
                ' calculate first break
                For brk As Double = (BrkMod) To (TotLen) Step BrkMod
                    ' add break to list
                    BrkLst.Add(AcCurve.GetPointAtDist(brk))
                Next
                ' flag successful break
                If SupExtEntity.Break(AcEntity, BrkLst, False).Count > 0 Then
                    ' erase the original object from the database
                    AcEntity.Erase()
                Else
                    ' write message to let user know nothing selected
                    EchoString(ActEdt, "DS> Error Breaking Selected Object !!!", True)
                End If
            Else
                ' write message to let user know nothing selected
                EchoString(ActEdt, "DS> Select Object Was Not Linear !!!", True)
            End If
            ' terminate the active transaction
            Trans.Commit()
        End Using
    End Sub

    ' OBJECTS
    ' MODIFY - CIRCLE CLEAN
    ' This routine creates a wipeout cover for the selected circles
    '
    ' Revision History
    ' 01.00.00 - 04-07-2011
    ' 02.00.00 - 02-25-2012 - renamed from CircCover
    '***************************************************************************
    Public Sub CircleClean()
        ' set command name and help file reference
        SetCommandHelp(ActEdt, "")
        ' write a message to the command window
        ActEdt.WriteMessage(vbLf & "DS> Select Circle Objects ...")
        ' list of filter object types
        Dim FilType As New List(Of TypedValue)
        ' add object type to supported entities
        FilType.Add(New TypedValue(DxfCode.Start, "CIRCLE"))
        ' create a new filter for selection
        Dim SelFil As New SelectionFilter(FilType.ToArray)
        ' get entities into selection set
        Dim PmtSelRes As PromptSelectionResult = ActEdt.GetSelection(SelFil)
        ' check selection status
        If Not PmtSelRes.Status = PromptStatus.OK Then Exit Sub
        ' get the active transaction
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            ' initialize list of objects
            Dim CircLst As New List(Of ObjectId)
            ' The order at the end matters. Wipeouts go to the top first and the circles after
            ' them, so each circle is drawn above its own mask. Swapping the two MoveToTop calls
            ' would hide the circles under their wipeouts.
            Dim WipoLst As New List(Of ObjectId)
            ' iterate through list of selected objects
            For Each ObjId As ObjectId In PmtSelRes.Value.GetObjectIds
                ' Get the entity for read
                Dim AcEntity As Circle = ObjId.GetObject(OpenMode.ForRead)
                ' get circle points
                Dim CirPts As List(Of Point3d) = Points(AcEntity, -1.0)
                ' create new entity
                Using AcWipeout As New Wipeout
                    ' set default properties
                    AcWipeout.SetDatabaseDefaults()
                    ' dimension circle
                    AcWipeout.SetFrom(SupExtPoint2d.ToCollection(SupExtPoint3d.To2D(CirPts)), _
                                      New Vector3d(0.0, 0.0, 1.0))
                    ' add to current space
                    ActSpc.AppendEntity(AcWipeout)
                    ' add to transaction
                    Trans.AddNewlyCreatedDBObject(AcWipeout, True)
                    ' add entity to circle list
                    CircLst.Add(AcEntity.ObjectId)
                    ' add entity to wipeout list
                    WipoLst.Add(AcWipeout.ObjectId)
                End Using
            Next
            ' move wipeout to top of list
            ActSpc.MoveToTop(WipoLst)
            ' move circles to top of list
            ActSpc.MoveToTop(CircLst)
            ' terminate the active transaction
            Trans.Commit()
        End Using
    End Sub

    ' OBJECTS
    ' MODIFY - CIRCLE CENTER RESTORE
    ' This routine restores the selected circle centers to original
    '
    ' Revision History
    ' 01.00.00 - 01-23-2012
    ' 01.00.01 - 02-09-2012 - renamed from CircRest
    ' 02.00.00 - 12-06-2014 - renamed from CenterRestore
    '***************************************************************************
    Public Sub CircleRestore()
        ' set command name and help file reference
        SetCommandHelp(ActEdt, "")
        ' write a message to the command window
        ActEdt.WriteMessage(vbLf & "DS> Select Figures and Circles ...")
        ' list of filter object types
        Dim FilType As New List(Of TypedValue)
        ' add object type to supported entities
        FilType.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE,CIRCLE"))
        ' create a new filter for selection
        Dim SelFil As New SelectionFilter(FilType.ToArray)
        ' get entities into selection set
        Dim PmtSelRes As PromptSelectionResult = ActEdt.GetSelection(SelFil)
        ' check selection status
        If Not PmtSelRes.Status = PromptStatus.OK Then Exit Sub
        ' The ids are copied once because the selection is walked twice: first to gather the
        ' circles, then to edit the other figures.
        Dim ObjLst As New List(Of ObjectId)(PmtSelRes.Value.GetObjectIds)
        Dim CirLst As New Dictionary(Of Point3d, Double)
        ' get the active transaction
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            ' interate through selection set
            For Each ObjId As ObjectId In ObjLst
                ' test for proper object type
                If ObjId.ObjectClass.DxfName = "CIRCLE" Then
                    Dim CirCen As Circle = ObjId.GetObject(OpenMode.ForRead)
                    ' A centre already in the dictionary keeps the radius of the first circle met
                    ' there. Later circles at that centre are not used for matching.
                    If Not CirLst.ContainsKey(CirCen.Center) Then
                        CirLst.Add(CirCen.Center, CirCen.Radius)
                    End If
                End If
            Next
            ' With no circle there is nothing to match against, so no figure is opened or changed.
            If CirLst.Count > 0 Then
                ' interate through selection set
                For Each ObjId As ObjectId In ObjLst
                    ' test for proper object type
                    If Not ObjId.ObjectClass.DxfName = "CIRCLE" Then
                        ' initialize found flag
                        Dim Found As Boolean = False
                        ' The figure is opened for write before any match is known. SetData is
                        ' called only when at least one vertex was moved.
                        Dim AcEntity As Entity = ObjId.GetObject(OpenMode.ForWrite)
                        Dim AcToDat As List(Of Vertex3d) = GetData(AcEntity)
                        For Each VerDat As Vertex3d In AcToDat
                            For Each CirDat As KeyValuePair(Of Point3d, Double) In CirLst
                                ' A vertex counts as lying on a circle when its distance to the
                                ' centre and the radius give the same value from GenDouble.RoundTo
                                ' with 5. A plain comparison of doubles would miss vertices that
                                ' match only after that rounding.
                                If GenDouble.RoundTo(Distance(VerDat.Point, CirDat.Key, False), 5) = _
                                    GenDouble.RoundTo(CirDat.Value, 5) Then
                                    ' The vertex moves onto the centre but keeps its own Z. Later
                                    ' circles in the loop are tested against the moved point, so a
                                    ' vertex can move again if that centre lies on another
                                    ' selected circle.
                                    VerDat.Point = New Point3d(CirDat.Key.X, _
                                                                CirDat.Key.Y, _
                                                                VerDat.Point.Z)
                                    ' set found flag
                                    Found = True
                                End If
                            Next
                        Next
                        ' test for points found
                        If Found Then SetData(AcEntity, AcToDat)
                    End If
                Next
            Else
                ' write message to let user know nothing selected
                EchoString(ActEdt, "DS> No Circle Objects Selected !!!", True)
            End If
            ' terminate the active transaction
            Trans.Commit()
        End Using
    End Sub

End Module
