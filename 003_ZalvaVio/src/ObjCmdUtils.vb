' The module provides editor commands that move or cut drawing geometry. They align selected
' objects to the combined extents of the selection, or stack them top to bottom with a gap. Others
' break a curve at a picked, divided or measured set of points, mask circles with wipeouts, or
' pull figure vertices that lie on a circle onto its center. Each command gathers its input
' through the active editor's prompts, then makes all its edits inside one transaction on the
' active database and commits it. AlignStack and BreakAtPoint keep their last choices under the
' "ZalvaVio" registry key, so the next run starts from them.
Imports Bricscad.ApplicationServices
Imports Bricscad.Windows
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.Windows.Forms

Partial Public Module ObjCmdUtils

    ''' <summary>
    ''' Runs a keyword loop. Horz, Vert and Gap change a setting and prompt again. Align and Stack
    ''' act once and end the loop, as does any non-OK answer to the top prompt.
    ''' </summary>
    Public Sub AlignStack()

        SetCommandHelp(ActEdt, "")
        Dim strKyeNam As String = "ObjAliStk"
        Dim blnExit As Boolean = False
        ' The three settings start from the registry, with defaults Left, None and a gap of 1.0.
        ' Each is written back as soon as the user changes it.
        Dim strHorAli As String = RegGetValue("ZalvaVio", strKyeNam, "HorAli", "Left")
        Dim strVerAli As String = RegGetValue("ZalvaVio", strKyeNam, "VerAli", "None")
        Dim dblGapVal As Double = RegGetValue("ZalvaVio", strKyeNam, "GapVal", 1.0)

        While blnExit = False
            '
            'Get User Option
            '
            Dim objEdt As Editor = ActEdt()
            ' Echoes the current settings on every pass of the loop; the gap shows with two
            ' decimals, so 1.5 appears as 1.50.
            EchoString(objEdt, "DS> Horz:[" & strHorAli & "] Vert:[" &
            strVerAli & "] Gap:[" & dblGapVal.ToString("0.00") & "]", True)
            Dim objKeywords As New PromptKeywordOptions(vbCr & vbLf & "DS> Option:")
            objKeywords.Keywords.Add("Align")
            objKeywords.Keywords.Add("Gap")
            objKeywords.Keywords.Add("Horz")
            objKeywords.Keywords.Add("Stack")
            objKeywords.Keywords.Add("Vert")
            ' Only Align and Stack are ever saved as TopOpt, so pressing Enter repeats whichever
            ' of the two actions ran last.
            objKeywords.Keywords.Default = RegGetValue("ZalvaVio", strKyeNam, "TopOpt", "Align")
            Dim rstOption As PromptResult = ActEdt.GetKeywords(objKeywords)
            If rstOption.Status = PromptStatus.OK Then
                Select Case rstOption.StringResult
                    Case "Align"
                        ' The action is saved before the selection prompt, so it becomes the next
                        ' default even if the selection is cancelled.
                        RegPutValue("ZalvaVio", strKyeNam, "TopOpt", "Align")
                        ' With both directions set to None every delta would stay zero, so the
                        ' command reports this instead of asking for a selection.
                        If Not strHorAli.Equals("None") OrElse Not strVerAli.Equals("None") Then
                            '
                            'Select Objects
                            '
                            Dim objTypValCol As New List(Of TypedValue)
                            ' DxfCode.Start with "*" matches every entity type, so the filter
                            ' accepts any object.
                            objTypValCol.Add(New TypedValue(DxfCode.Start, "*"))
                            ActEdt.WriteMessage(vbLf & "DS> Select Objects ...")
                            Dim objSelFltr As New Bricscad.EditorInput.SelectionFilter(objTypValCol.ToArray)
                            Dim rstSelObj As PromptSelectionResult = ActEdt.GetSelection(objSelFltr)
                            If rstSelObj.Status = PromptStatus.OK Then
                                ' ext3dXRef grows through AddExtents into the bounding box of the
                                ' whole selection. This box is the reference every object is
                                ' aligned to.
                                Dim ext3dXRef As New Extents3d
                                Using objTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                                    '
                                    'Create Reference Extents
                                    '
                                    For Each objIdn As ObjectId In rstSelObj.Value.GetObjectIds
                                        ' The first pass only reads, because the reference box
                                        ' must be complete before the first move; each delta is
                                        ' measured against the whole selection.
                                        Dim objEnt As Entity = objIdn.GetObject(OpenMode.ForRead)
                                        ext3dXRef.AddExtents(objEnt.GeometricExtents)
                                    Next
                                    For Each objIdn As ObjectId In rstSelObj.Value.GetObjectIds
                                        Dim sngDltX As Double = 0
                                        Dim sngDltY As Double = 0
                                        Dim objEnt As Entity = objIdn.GetObject(OpenMode.ForWrite)
                                        Dim ext3dTrg As Extents3d = objEnt.GeometricExtents
                                        '
                                        'Align X
                                        '
                                        Select Case strHorAli
                                            Case "Left"
                                                ' Example: the reference min X is 0 and the object's
                                                ' min X is 5, so the delta is -5 and the object's
                                                ' left edge lands on 0.
                                                sngDltX = ext3dXRef.MinPoint.X - ext3dTrg.MinPoint.X
                                            Case "Center"
                                                ' Example: the reference spans X 0 to 10 (center 5)
                                                ' and the object spans 2 to 4 (center 3), so the
                                                ' object moves +2.
                                                sngDltX = Center(ext3dXRef).X - Center(ext3dTrg).X
                                            Case "Right"
                                                ' Matches right edges. A setting of None matches no
                                                ' case and leaves the X delta at 0.
                                                sngDltX = ext3dXRef.MaxPoint.X - ext3dTrg.MaxPoint.X
                                        End Select
                                        '
                                        'Align Y
                                        '
                                        Select Case strVerAli
                                            Case "Top"
                                                ' Matches top edges. A setting of None leaves the Y
                                                ' delta at 0, so only the horizontal alignment
                                                ' applies.
                                                sngDltY = ext3dXRef.MaxPoint.Y - ext3dTrg.MaxPoint.Y
                                            Case "Middle"
                                                sngDltY = Center(ext3dXRef).Y - Center(ext3dTrg).Y
                                            Case "Bottom"
                                                sngDltY = ext3dXRef.MinPoint.Y - ext3dTrg.MinPoint.Y
                                        End Select
                                        ' Objects already on the reference line in both directions
                                        ' are left untransformed.
                                        If Math.Abs(sngDltX) > 0 OrElse Math.Abs(sngDltY) > 0 Then
                                            ' Z is always 0, so alignment moves objects only
                                            ' within the XY plane.
                                            Dim vecDspMat As New Vector3d(sngDltX, sngDltY, 0)
                                            objEnt.TransformBy(Teigha.Geometry.Matrix3d.Displacement(vecDspMat))
                                        End If
                                    Next
                                    objTrn.Commit()
                                End Using
                            End If
                        Else
                            EchoString(ActEdt, "DS> Horz/Vert Both Set to None !!!", True)
                        End If
                        ' Align ends the command whether objects were moved, the selection was
                        ' cancelled, or both directions were None.
                        blnExit = True
                    Case "Horz"
                        Dim objPmtKwds As New PromptKeywordOptions(vbCr & vbLf & "DS> Horz:")
                        objPmtKwds.Keywords.Add("Left")
                        objPmtKwds.Keywords.Add("Center")
                        objPmtKwds.Keywords.Add("Right")
                        objPmtKwds.Keywords.Add("None")
                        ' The current setting is the default, so Enter keeps it. A cancelled
                        ' prompt changes nothing and the loop asks again.
                        objPmtKwds.Keywords.Default = strHorAli
                        Dim rstOption1 As PromptResult = ActEdt.GetKeywords(objPmtKwds)
                        If rstOption1.Status = PromptStatus.OK Then
                            strHorAli = rstOption1.StringResult
                            RegPutValue("ZalvaVio", strKyeNam, "HorAli", strHorAli)
                        End If
                    Case "Gap"
                        Dim objDblOpt As New PromptDoubleOptions(vbCr & vbLf & "DS> Gap Value:")
                        ' Negative gaps are refused. Zero is accepted and stacks objects edge to
                        ' edge.
                        objDblOpt.AllowNegative = False
                        objDblOpt.DefaultValue = dblGapVal
                        Dim rstStatus As PromptDoubleResult = ActEdt.GetDouble(objDblOpt)
                        If rstStatus.Status = PromptStatus.OK Then
                            dblGapVal = rstStatus.Value
                            RegPutValue("ZalvaVio", strKyeNam, "GapVal", dblGapVal)
                        End If
                    Case "Stack"
                        '
                        'Select Objects
                        '
                        RegPutValue("ZalvaVio", strKyeNam, "TopOpt", "Stack")
                        Dim objTypValCol As New List(Of TypedValue)
                        objTypValCol.Add(New TypedValue(DxfCode.Start, "*"))
                        ActEdt.WriteMessage(vbLf & "DS> Select Objects ...")
                        Dim objSelFltr As New Bricscad.EditorInput.SelectionFilter(objTypValCol.ToArray)
                        ' Stack was saved as the top option just before this prompt, so it stays
                        ' the default even when the selection is cancelled.
                        Dim rstSelObj As PromptSelectionResult = ActEdt.GetSelection(objSelFltr)
                        If rstSelObj.Status = PromptStatus.OK Then
                            Dim ext3dXRef As New Extents3d
                            Using objTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                                '
                                'Create Reference Extents
                                '
                                For Each objIdn As ObjectId In rstSelObj.Value.GetObjectIds
                                    Dim objEnt As Entity = objIdn.GetObject(OpenMode.ForRead)
                                    ext3dXRef.AddExtents(objEnt.GeometricExtents)
                                Next
                                ' Only the Y of this point is used. It is the zero from which each
                                ' object's sort key is measured downward.
                                Dim pt3dUpLeft As Point3d = UpperLeft(ext3dXRef)
                                '
                                'Sort Objects
                                '
                                Dim srtLst As New List(Of KeyValuePair(Of Double, ObjectId))
                                For Each objIdn As ObjectId In rstSelObj.Value.GetObjectIds
                                    Dim objEnt As Entity = objIdn.GetObject(OpenMode.ForRead)
                                    ' Key is how far the object's top sits below the top of the
                                    ' whole selection. The topmost object gets 0, so the ascending
                                    ' sort runs top to bottom. Objects whose tops share one Y value
                                    ' get equal keys and are all kept.
                                    Dim dblKey As Double = pt3dUpLeft.Y - UpperLeft(objEnt.GeometricExtents).Y
                                    srtLst.Add(New KeyValuePair(Of Double, ObjectId)(dblKey, objIdn))
                                Next
                                ' Sorts ascending by key, from the top object down. List.Sort is
                                ' not stable, so objects with equal keys may come out in either
                                ' order.
                                srtLst.Sort(Function(a, b) a.Key.CompareTo(b.Key))
                                '
                                'Align Y
                                '
                                Dim sngHgt As Double = 0
                                For Each prpObjIdn As KeyValuePair(Of Double, ObjectId) In srtLst
                                    Dim objEnt As Entity = prpObjIdn.Value.GetObject(OpenMode.ForWrite)
                                    ' An object already at its place is not moved; the first one,
                                    ' with key 0, is the anchor of the stack. No key can be negative, since
                                    ' the union top is at or above every object's top.
                                    If prpObjIdn.Key <> sngHgt Then
                                        ' Example, with a gap of 1: A has key 0 and height 2, so
                                        ' it stays and sngHgt becomes 3. B has key 5 and height 3,
                                        ' so it moves up by 5 - 3 = 2 and sngHgt becomes 7.
                                        Dim sngDlt As Double = prpObjIdn.Key - sngHgt
                                        Dim vecDsp As New Vector3d(0, sngDlt, 0)
                                        ' Only Y changes, so each object keeps its horizontal
                                        ' position in the stack.
                                        objEnt.TransformBy(Teigha.Geometry.Matrix3d.Displacement(vecDsp))
                                    End If
                                    ' Height is read after the move, which a pure displacement
                                    ' does not change. It advances the slot past this object and
                                    ' the gap.
                                    sngHgt += Height(objEnt.GeometricExtents)
                                    sngHgt += dblGapVal
                                Next
                                objTrn.Commit()
                            End Using
                        End If
                        blnExit = True
                    Case "Vert"
                        Dim objPmtKwds As New PromptKeywordOptions(vbCr & vbLf & "DS> Vert:")
                        objPmtKwds.Keywords.Add("Top")
                        objPmtKwds.Keywords.Add("Middle")
                        objPmtKwds.Keywords.Add("Bottom")
                        objPmtKwds.Keywords.Add("None")
                        objPmtKwds.Keywords.Default = strVerAli
                        Dim rstOption1 As PromptResult = ActEdt.GetKeywords(objPmtKwds)
                        If rstOption1.Status = PromptStatus.OK Then
                            strVerAli = rstOption1.StringResult
                            RegPutValue("ZalvaVio", strKyeNam, "VerAli", strVerAli)
                        End If
                End Select
            Else
                ' Escape or any other non-OK answer at the top prompt ends the command without
                ' changes.
                blnExit = True
            End If
        End While

    End Sub

    ''' <summary>
    ''' Breaks one picked object at a single point. Delete mode then asks for one piece to erase.
    ''' </summary>
    Public Sub BreakAtPoint()

        SetCommandHelp(ActEdt, "")
        Dim strKyeNam As String = "ObjBrkPnt"
        Dim objPmtKwds As New PromptKeywordOptions(vbCr & vbLf & "DS> Specify Break Point:")
        objPmtKwds.Keywords.Add("Delete")
        objPmtKwds.Keywords.Add("Pick")
        objPmtKwds.Keywords.Add("End")
        objPmtKwds.Keywords.Add("Mid")

        ' The last mode used is saved and offered as the default next time.
        objPmtKwds.Keywords.Default = RegGetValue("ZalvaVio", strKyeNam, "PriOpt", "Pick")

        Dim rstOption As PromptResult = ActEdt.GetKeywords(objPmtKwds)
        If rstOption.Status = PromptStatus.OK Then
            RegPutValue("ZalvaVio", strKyeNam, "PriOpt", rstOption.StringResult)
            Dim objPmtEntOpt As New PromptEntityOptions(vbCr & vbLf & "DS> Select Object to Break:")
            objPmtEntOpt.SetRejectMessage(vbCr & vbLf & "Select only linear objects !!!")
            Dim rstSelObj As PromptEntityResult = ActEdt.GetEntity(objPmtEntOpt)
            If rstSelObj.Status = PromptStatus.OK Then
                Using objTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                    Dim lstTrgPnt As New List(Of Point3d)
                    Select Case rstOption.StringResult
                        Case "Pick", "Delete"
                            ' Pick and Delete break at the raw pick point, while End and Mid first
                            ' snap the pick to the nearest endpoint or midpoint.
                            lstTrgPnt.Add(rstSelObj.PickedPoint)
                        Case "End"
                            lstTrgPnt.Add(ActEdt.Snap("_END", rstSelObj.PickedPoint))
                        Case "Mid"
                            lstTrgPnt.Add(ActEdt.Snap("_MID", rstSelObj.PickedPoint))
                    End Select
                    Dim objEnt As Entity = rstSelObj.ObjectId.GetObject(OpenMode.ForWrite)
                    ' The entity is opened for write before the break, so the transaction holds it
                    ' while SupGenEntity.Break returns the ids of the pieces.
                    Dim lstNewObj As List(Of ObjectId) = SupGenEntity.Break(objEnt, lstTrgPnt, False)
                    ' If no pieces come back, the original is kept and an error is echoed.
                    ' Otherwise the original is erased, since the pieces replace it.
                    If lstNewObj.Count = 0 Then EchoString(ActEdt, "DS> Error Breaking Selected Object !!!", True)
                    If lstNewObj.Count > 0 Then ObjectErase(ActDbs, rstSelObj.ObjectId)
                    objTrn.Commit()
                End Using
                ' This runs after the break transaction has committed, so the new pieces are in
                ' the drawing and can be picked for deletion.
                If rstOption.StringResult = "Delete" Then
                    Dim objPmtEntOpt1 As New PromptEntityOptions(vbCr & vbLf & "DS> Select Portion to Delete:")
                    objPmtEntOpt1.SetRejectMessage(vbCr & vbLf & "Delect only linear objects !!!")
                    Dim rstSelObj1 As PromptEntityResult = ActEdt.GetEntity(objPmtEntOpt1)
                    If rstSelObj1.Status = PromptStatus.OK Then
                        Using objTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                            ObjectErase(ActDbs, rstSelObj1.ObjectId)
                            objTrn.Commit()
                        End Using
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Breaks a linear object into equal pieces by length. It places segment count minus one break
    ''' points along the curve.
    ''' </summary>
    Public Sub BreakDivide()
        SetCommandHelp(ActEdt, "")
        Dim objPmtEntOpt As New PromptEntityOptions(vbCr & vbLf & "DS> Select Object to Break:")
        objPmtEntOpt.SetRejectMessage(vbCr & vbLf & "Select only linear objects !!!")
        Dim rstSelObj As PromptEntityResult = ActEdt.GetEntity(objPmtEntOpt)
        If rstSelObj.Status = PromptStatus.OK Then
            Dim objNmbVal As New PromptIntegerOptions(vbCr & vbLf & "DS> Number of Segments:")
            ' Ten segments are offered by default; the integer prompt itself sets no minimum.
            objNmbVal.DefaultValue = 10
            Dim rstNmbVal As PromptIntegerResult = ActEdt.GetInteger(objNmbVal)
            If rstNmbVal.Status = PromptStatus.OK Then
                Using objTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                    Dim objEnt As Entity = rstSelObj.ObjectId.GetObject(OpenMode.ForWrite)
                    If IsLinear(objEnt) Then
                        Dim lstBrkPnt As New List(Of Point3d)
                        ' The Curve assignment follows the IsLinear check, so only objects that
                        ' pass it are treated as curves here.
                        Dim crv As Curve = objEnt
                        Dim dblLen As Double = crv.Length2D
                        ' Example: a length of 100 split into 4 gives a segment of 25, with break
                        ' points at 25, 50 and 75. Those three points make four pieces.
                        Dim dblSeg As Double = dblLen / rstNmbVal.Value
                        For intIdx As Integer = 1 To rstNmbVal.Value - 1
                            ' GetPointAtDist measures distance along the curve from its start
                            ' point.
                            lstBrkPnt.Add(crv.GetPointAtDist(dblSeg * intIdx))
                        Next
                        Dim lstNewObj As List(Of ObjectId) = SupGenEntity.Break(objEnt, lstBrkPnt, False)
                        ' The original is erased only when Break returned pieces; otherwise it
                        ' stays and an error is echoed.
                        If lstNewObj.Count > 0 Then
                            objEnt.Erase()
                        Else
                            EchoString(ActEdt, "DS> Error Breaking Selected Object !!!", True)
                        End If
                    Else
                        EchoString(ActEdt, "DS> Select Object Was Not Linear !!!", True)
                    End If
                    objTrn.Commit()
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Breaks a linear object into pieces of a fixed length, measured from the curve's start. Any
    ''' shorter remainder is left as the last piece.
    ''' </summary>
    Public Sub BreakMeasure()
        SetCommandHelp(ActEdt, "")
        Dim objPmtEntOpt As New PromptEntityOptions(vbCr & vbLf & "DS> Select Object to Break:")
        objPmtEntOpt.SetRejectMessage(vbCr & vbLf & "Select only linear objects !!!")
        Dim rstSelObj As PromptEntityResult = ActEdt.GetEntity(objPmtEntOpt)
        If rstSelObj.Status = PromptStatus.OK Then
            Dim objLenVal As New PromptDoubleOptions(vbCr & vbLf & "DS> Length of Segments:")
            objLenVal.DefaultValue = 10
            ' A zero length is refused, so the loop step below never becomes zero.
            objLenVal.AllowZero = False
            Dim rstLenVal As PromptDoubleResult = ActEdt.GetDouble(objLenVal)
            If rstLenVal.Status = PromptStatus.OK Then
                Using objTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                    Dim objEnt As Entity = rstSelObj.ObjectId.GetObject(OpenMode.ForWrite)
                    If IsLinear(objEnt) Then
                        Dim lstBrkPnt As New List(Of Point3d)
                        Dim crv As Curve = objEnt
                        Dim dblLen As Double = crv.Length2D
                        ' Example: a length of 25 with a segment length of 10 puts break points at
                        ' 10 and 20, leaving a final piece of 5.
                        For sng As Double = rstLenVal.Value To dblLen Step rstLenVal.Value
                            lstBrkPnt.Add(crv.GetPointAtDist(sng))
                        Next
                        Dim lstNewObj As List(Of ObjectId) = SupGenEntity.Break(objEnt, lstBrkPnt, False)
                        ' As in BreakDivide, the original is replaced only when Break produced
                        ' pieces.
                        If lstNewObj.Count > 0 Then
                            objEnt.Erase()
                        Else
                            EchoString(ActEdt, "DS> Error Breaking Selected Object !!!", True)
                        End If
                    Else
                        EchoString(ActEdt, "DS> Select Object Was Not Linear !!!", True)
                    End If
                    objTrn.Commit()
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts a wipeout behind each selected circle, shaped from points along the circle, to mask
    ''' what lies inside it.
    ''' </summary>
    Public Sub CircleClean()

        SetCommandHelp(ActEdt, "")
        ActEdt.WriteMessage(vbLf & "DS> Select Circle Objects ...")
        Dim objTypValCol As New List(Of TypedValue)
        objTypValCol.Add(New TypedValue(DxfCode.Start, "CIRCLE"))
        Dim objSelFltr As New Bricscad.EditorInput.SelectionFilter(objTypValCol.ToArray)
        Dim rstSelObj As PromptSelectionResult = ActEdt.GetSelection(objSelFltr)
        If rstSelObj.Status = PromptStatus.OK Then
            Using objTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim lstCirIdn As New List(Of ObjectId)
                Dim lstWpoIdn As New List(Of ObjectId)
                For Each objCirIdn As ObjectId In rstSelObj.Value.GetObjectIds
                    Dim objCir As Circle = objCirIdn.GetObject(OpenMode.ForRead)
                    ' The circle's point list is flattened to 2D and used as the wipeout boundary.
                    ' The normal is +Z, so each mask lies flat in the XY plane.
                    Dim lstPts As List(Of Point3d) = SupGenEntity.Points(objCir, -1)
                    Using objWpo As New Wipeout
                        objWpo.SetDatabaseDefaults()
                        objWpo.SetFrom(SupGenPoint2d.ToCollection(SupGenPoint3d.To2D(lstPts)), New Vector3d(0, 0, 1))
                        ActSpc.AppendEntity(objWpo)
                        ' Registers the new wipeout with the transaction so it is committed with
                        ' the rest of the edits.
                        objTrn.AddNewlyCreatedDBObject(objWpo, True)
                        lstCirIdn.Add(objCir.ObjectId)
                        lstWpoIdn.Add(objWpo.ObjectId)
                    End Using
                Next
                ' The wipeouts are reordered first and the circles second, so the later call
                ' leaves the circles ahead of their masks in the draw order.
                SupGenBlockRec.MoveToTop(ActSpc, lstWpoIdn)
                SupGenBlockRec.MoveToTop(ActSpc, lstCirIdn)
                objTrn.Commit()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Moves any figure vertex that lies on a selected circle onto that circle's center, keeping
    ''' the vertex's own Z.
    ''' </summary>
    Public Sub CircleRestore()

        SetCommandHelp(ActEdt, "")
        ActEdt.WriteMessage(vbLf & "DS> Select Figures and Circles ...")
        Dim objTypValCol As New List(Of TypedValue)
        ' Circles are selected together with the figures, because the circles supply the centers
        ' and radii to match against.
        objTypValCol.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE,CIRCLE"))
        Dim objSelFltr As New Bricscad.EditorInput.SelectionFilter(objTypValCol.ToArray)
        Dim rstSelObj As PromptSelectionResult = ActEdt.GetSelection(objSelFltr)
        If rstSelObj.Status = PromptStatus.OK Then
            Dim lstCirIdns As New List(Of ObjectId)(rstSelObj.Value.GetObjectIds)
            Dim dctCirCtrRds As New Dictionary(Of Point3d, Double)
            Using objTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each objCirIdn As ObjectId In lstCirIdns
                    If objCirIdn.ObjectClass.DxfName = "CIRCLE" Then
                        Dim objCir As Circle = objCirIdn.GetObject(OpenMode.ForRead)
                        ' Circles sharing one center are kept once, with the radius of the first
                        ' one met.
                        If Not dctCirCtrRds.ContainsKey(objCir.Center) Then
                            dctCirCtrRds.Add(objCir.Center, objCir.Radius)
                        End If
                    End If
                Next
                ' Without any circle there is nothing to match, so only a message is shown.
                If dctCirCtrRds.Count > 0 Then
                    For Each objCirIdn As ObjectId In lstCirIdns
                        ' The circles themselves are never edited; only the other selected figures
                        ' are checked.
                        If Not objCirIdn.ObjectClass.DxfName = "CIRCLE" Then
                            Dim blnChange As Boolean = False
                            Dim objEnt As Entity = objCirIdn.GetObject(OpenMode.ForWrite)
                            Dim lstVrtXyz As List(Of Vertex3d) = SupGenFigures.GetData(objEnt)
                            For Each objVrt As Vertex3d In lstVrtXyz
                                For Each prpObjCirCtrRdsd As KeyValuePair(Of Point3d, Double) In dctCirCtrRds
                                    Dim dblDst As Double = Distance(objVrt.Point, prpObjCirCtrRdsd.Key, False)
                                    ' Distance and radius are compared after rounding to 5
                                    ' decimals. Example: center (0,0), radius 2.5 and vertex
                                    ' (1.5,2) give a distance of 2.5, so the vertex moves to
                                    ' (0,0).
                                    If SupGenDouble.RoundTo(dblDst, 5) = SupGenDouble.RoundTo(prpObjCirCtrRdsd.Value, 5) Then
                                        ' The vertex is updated in place, so checks against later
                                        ' circles use its new position at the center.
                                        objVrt.Point = New Point3d(prpObjCirCtrRdsd.Key.X, prpObjCirCtrRdsd.Key.Y, objVrt.Point.Z)
                                        blnChange = True
                                    End If
                                Next
                            Next
                            ' Vertex data is written back only for figures where at least one
                            ' vertex moved.
                            If blnChange Then SupGenFigures.SetData(objEnt, lstVrtXyz)
                        End If
                    Next
                Else
                    EchoString(ActEdt, "DS> No Circle Objects Selected !!!", True)
                End If
                objTrn.Commit()
            End Using
        End If

    End Sub

End Module
