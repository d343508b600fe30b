' Provides drawing-editor commands that act on objects the user picks: aligning or stacking a
' selection, breaking a curve at one point, into equal parts or at a fixed length, and placing a
' wipeout behind each selected circle. Each command prompts through the shared editor ActEdt, then
' opens one transaction on ActDbs, reads or edits the chosen entities and commits. AlignStack and
' BreakAtPoint keep their last options as registry values under "ZalvaVio", in a section named by
' their local pMnm string. They read these values when they start and write them back as soon as
' the user picks a value. Breaking, curve length and point extraction are delegated to the SupExt
' helper modules.
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports DotNetSupp
Partial Public Module ObjCmdUtils
  ''' <summary>
  ''' Runs a prompt loop in which Horz, Vert and Gap only change the settings and go round again,
  ''' while Align or Stack do the work and end the loop. A cancelled or otherwise non-OK top prompt
  ''' also ends it.
  ''' </summary>
  Public Sub AlignStack()
    Call SupExtEditor.SetCommandHelp(ActEdt, "")
    Dim pMnm As String = "ObjAliStk"
    Dim lhParm As String
    Dim lvParm As String
    Dim psParm As Double
    Dim EndFlg As Boolean = False
    ' With no stored values, the defaults are horizontal "Left", vertical "None" and a gap of 1.0.
    lhParm = CStr(GenRegistry.RegGetValue("ZalvaVio", pMnm, "HorAli", "Left"))
    lvParm = CStr(GenRegistry.RegGetValue("ZalvaVio", pMnm, "VerAli", "None"))
    psParm = CDbl(GenRegistry.RegGetValue("ZalvaVio", pMnm, "GapVal", 1.0))
    While Not EndFlg
      Call ActEdt.EchoString("DS> Horz:[" & lhParm & "] Vert:[" & lvParm & "] Gap:[" & psParm.ToString("0.00") & "]", True)
      Dim promptKeywordOpts As New PromptKeywordOptions(vbCrLf & "DS> Option:")
      promptKeywordOpts.Keywords.Add("Align")
      promptKeywordOpts.Keywords.Add("Gap")
      promptKeywordOpts.Keywords.Add("Horz")
      promptKeywordOpts.Keywords.Add("Stack")
      promptKeywordOpts.Keywords.Add("Vert")
      ' Only Align and Stack are written back as TopOpt, so the default action stays the last
      ' action run even after the user edits settings.
      promptKeywordOpts.Keywords.Default = CStr(GenRegistry.RegGetValue("ZalvaVio", pMnm, "TopOpt", "Align"))
      Dim promptKeywordRes As PromptResult = ActEdt.GetKeywords(promptKeywordOpts)
      If promptKeywordRes.Status = PromptStatus.OK Then
        Select Case promptKeywordRes.StringResult
          Case "Align"
            GenRegistry.RegPutValue("ZalvaVio", pMnm, "TopOpt", "Align")
            ' Align needs at least one axis set to something other than "None". Otherwise it only
            ' echoes a warning, asks for no selection, and the loop still ends.
            If Not lhParm.Equals("None") OrElse Not lvParm.Equals("None") Then
              Dim valuesList As New List(Of TypedValue)
              ' A start-code filter of "*" lets objects of any type into the selection.
              valuesList.Add(New TypedValue(DxfCode.Start, "*"))
              ActEdt.WriteMessage(vbLf & "DS> Select Objects ...")
              Dim promptSelOpts As New SelectionFilter(valuesList.ToArray)
              Dim sel As PromptSelectionResult = ActEdt.GetSelection(promptSelOpts)
              If sel.Status = PromptStatus.OK Then
                Dim TotExt As New Extents3d
                Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
                  ' The first selected object's extents replace the default-constructed TotExt,
                  ' and each later object widens it, giving the box around the whole selection.
                  For Each TotId As ObjectId In sel.Value.GetObjectIds
                    Dim TotEnt As Entity = DirectCast(TotId.GetObject(OpenMode.ForRead), Entity)
                    If TotId = sel.Value.GetObjectIds(0) Then TotExt = TotEnt.GeometricExtents Else TotExt.AddExtents(TotEnt.GeometricExtents)
                  Next
                  ' The combined box is built in full before any object moves, so every object
                  ' aligns to the selection's original bounds rather than to bounds changed by
                  ' earlier moves.
                  For Each itmId As ObjectId In sel.Value.GetObjectIds
                    Dim aliDltX As Double = 0
                    Dim aliDltY As Double = 0
                    Dim aliEnt As Entity = DirectCast(itmId.GetObject(OpenMode.ForWrite), Entity)
                    Dim aliExt As Extents3d = aliEnt.GeometricExtents
                    ' For example, with "Left", a combined MinPoint.X of 2 and an object
                    ' MinPoint.X of 5 give aliDltX = -3, so the object moves 3 units left. "None"
                    ' matches no case and leaves the delta at 0.
                    Select Case lhParm
                      Case "Left" : aliDltX = TotExt.MinPoint.X - aliExt.MinPoint.X
                      Case "Center" : aliDltX = TotExt.Center.X - aliExt.Center.X
                      Case "Right" : aliDltX = TotExt.MaxPoint.X - aliExt.MaxPoint.X
                    End Select
                    Select Case lvParm
                      Case "Top" : aliDltY = TotExt.MaxPoint.Y - aliExt.MaxPoint.Y
                      Case "Middle" : aliDltY = TotExt.Center.Y - aliExt.Center.Y
                      Case "Bottom" : aliDltY = TotExt.MinPoint.Y - aliExt.MinPoint.Y
                    End Select
                    ' Objects already aligned on both axes are not transformed. The displacement
                    ' never changes Z.
                    If Math.Abs(aliDltX) > 0 OrElse Math.Abs(aliDltY) > 0 Then
                      Dim imovSlc As New Vector3d(aliDltX, aliDltY, 0)
                      Dim imovVtr As Matrix3d = Matrix3d.Displacement(imovSlc)
                      aliEnt.TransformBy(imovVtr)
                    End If
                  Next
                  myT.Commit()
                End Using
              End If
            Else
              Call ActEdt.EchoString("DS> Horz/Vert Both Set to None !!!", True)
            End If
            EndFlg = True
          Case "Horz"
            ' The current value is offered as the default. A cancelled sub-prompt keeps the old
            ' value, and the loop redisplays the settings.
            Dim promptKeywordOpts1 As New PromptKeywordOptions(vbCrLf & "DS> Horz:")
            promptKeywordOpts1.Keywords.Add("Left")
            promptKeywordOpts1.Keywords.Add("Center")
            promptKeywordOpts1.Keywords.Add("Right")
            promptKeywordOpts1.Keywords.Add("None")
            promptKeywordOpts1.Keywords.Default = lhParm
            Dim promptKeywordRes1 As PromptResult = ActEdt.GetKeywords(promptKeywordOpts1)
            If promptKeywordRes1.Status = PromptStatus.OK Then
              lhParm = promptKeywordRes1.StringResult
              GenRegistry.RegPutValue("ZalvaVio", pMnm, "HorAli", lhParm)
            End If
          Case "Gap"
            Dim promptdoubleOpts As New PromptDoubleOptions(vbCrLf & "DS> Gap Value:")
            ' Negative gaps are refused. The accepted value is stored right away, even though
            ' nothing is stacked yet.
            promptdoubleOpts.AllowNegative = False
            promptdoubleOpts.DefaultValue = psParm
            Dim promptPosition As PromptDoubleResult = ActEdt.GetDouble(promptdoubleOpts)
            If promptPosition.Status = PromptStatus.OK Then
              psParm = promptPosition.Value
              GenRegistry.RegPutValue("ZalvaVio", pMnm, "GapVal", psParm)
            End If
          Case "Stack"
            GenRegistry.RegPutValue("ZalvaVio", pMnm, "TopOpt", "Stack")
            Dim valuesList As New List(Of TypedValue)
            valuesList.Add(New TypedValue(DxfCode.Start, "*"))
            ActEdt.WriteMessage(vbLf & "DS> Select Objects ...")
            Dim promptSelOpts As New SelectionFilter(valuesList.ToArray)
            Dim sel As PromptSelectionResult = ActEdt.GetSelection(promptSelOpts)
            If sel.Status = PromptStatus.OK Then
              Dim TotExt As New Extents3d
              Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each TotId As ObjectId In sel.Value.GetObjectIds
                  Dim TotEnt As Entity = CType(TotId.GetObject(OpenMode.ForRead), Entity)
                  If TotId = sel.Value.GetObjectIds(0) Then TotExt = TotEnt.GeometricExtents Else TotExt.AddExtents(TotEnt.GeometricExtents)
                Next
                ' UpperLeft.Y is the top of the combined box. Each key below is that top minus the
                ' object's own top, so the topmost object gets key 0 and lower objects get larger
                ' keys.
                Dim TotUpr As Point3d = TotExt.UpperLeft
                Dim itmItv As New List(Of KeyValuePair(Of Double, ObjectId))
                For Each itmId As ObjectId In sel.Value.GetObjectIds
                  Dim itmEnt As Entity = CType(itmId.GetObject(OpenMode.ForRead), Entity)
                  Dim itmDlt As Double = TotUpr.Y - itmEnt.GeometricExtents.UpperLeft.Y
                  ' Keys need not be unique. Two objects whose tops share a Y value are both kept
                  ' and stacked one below the other.
                  itmItv.Add(New KeyValuePair(Of Double, ObjectId)(itmDlt, itmId))
                Next
                ' An ascending sort processes objects from the highest top down, so the stack
                ' keeps their original top-to-bottom order.
                itmItv.Sort(Function(a, b) a.Key.CompareTo(b.Key))
                Dim iTotHgt As Double = 0
                Dim ilmDlt As Double
                For Each pitm As KeyValuePair(Of Double, ObjectId) In itmItv
                  Dim itmEnt As Entity = CType(pitm.Value.GetObject(OpenMode.ForWrite), Entity)
                  ' An object already at its place stays put. Each other object
                  ' moves so that its top lands iTotHgt below the combined top. For example, with
                  ' the top at 10, an object top at 4 (key 6) and one earlier object of height 3
                  ' with gap 1, iTotHgt is 4 and the object moves up by 2.
                  If pitm.Key <> iTotHgt Then
                    ' A positive ilmDlt means the object sits lower than its slot and moves up.
                    ' Only Y changes, so horizontal positions are kept.
                    ilmDlt = pitm.Key - iTotHgt
                    Dim imovSlc As New Vector3d(0, ilmDlt, 0)
                    Dim imovVtr As Matrix3d = Matrix3d.Displacement(imovSlc)
                    itmEnt.TransformBy(imovVtr)
                  End If
                  ' The running offset grows by this object's height plus the gap, so the next
                  ' object's top lands one gap below this object's bottom.
                  iTotHgt += itmEnt.GeometricExtents.Height()
                  iTotHgt += psParm
                Next
                myT.Commit()
              End Using
            End If
            EndFlg = True
          Case "Vert"
            Dim promptKeywordOpts2 As New PromptKeywordOptions(vbCrLf & "DS> Vert:")
            promptKeywordOpts2.Keywords.Add("Top")
            promptKeywordOpts2.Keywords.Add("Middle")
            promptKeywordOpts2.Keywords.Add("Bottom")
            promptKeywordOpts2.Keywords.Add("None")
            promptKeywordOpts2.Keywords.Default = lvParm
            Dim promptKeywordRes2 As PromptResult = ActEdt.GetKeywords(promptKeywordOpts2)
            If promptKeywordRes2.Status = PromptStatus.OK Then
              lvParm = promptKeywordRes2.StringResult
              GenRegistry.RegPutValue("ZalvaVio", pMnm, "VerAli", lvParm)
            End If
        End Select
      Else
        EndFlg = True
      End If
    End While
  End Sub
  ''' <summary>
  ''' "Pick" and "Delete" break at the raw picked point, while "End" and "Mid" first snap the picked
  ''' point to an endpoint or midpoint. The chosen option is stored as the next default.
  ''' </summary>
  Public Sub BreakAtPoint()
    Call SupExtEditor.SetCommandHelp(ActEdt, "")
    Dim pMnm As String = "ObjBrkPnt"
    Dim promptKeywordOpts As New PromptKeywordOptions(vbCrLf & "DS> Specify Break Point:")
    promptKeywordOpts.Keywords.Add("Delete")
    promptKeywordOpts.Keywords.Add("Pick")
    promptKeywordOpts.Keywords.Add("End")
    promptKeywordOpts.Keywords.Add("Mid")
    promptKeywordOpts.Keywords.Default = CStr(GenRegistry.RegGetValue("ZalvaVio", pMnm, "PriOpt", "Pick"))
    Dim promptKeywordRes As PromptResult = ActEdt.GetKeywords(promptKeywordOpts)
    If promptKeywordRes.Status = PromptStatus.OK Then
      GenRegistry.RegPutValue("ZalvaVio", pMnm, "PriOpt", promptKeywordRes.StringResult)
      Dim promptEntOpts As New PromptEntityOptions(vbCrLf & "DS> Select Object to Break:")
      promptEntOpts.SetRejectMessage(vbCrLf & "Select only linear objects !!!")
      Dim IniPntRes As PromptEntityResult = ActEdt.GetEntity(promptEntOpts)
      If IniPntRes.Status = PromptStatus.OK Then
        Using myT As Transaction = ActDbs.TransactionManager.StartTransaction()
          Dim brkEnt As Entity
          Dim newBrk As List(Of ObjectId)
          Dim brkPnts As New List(Of Point3d)
          Select Case promptKeywordRes.StringResult
            Case "Pick", "Delete"
              brkPnts.Add(IniPntRes.PickedPoint)
            ' ActEdt.Snap applies the named object snap at the picked point, so the break falls
            ' exactly on the object's endpoint or midpoint.
            Case "End" : brkPnts.Add(ActEdt.Snap("_END", IniPntRes.PickedPoint))
            Case "Mid" : brkPnts.Add(ActEdt.Snap("_MID", IniPntRes.PickedPoint))
          End Select
          brkEnt = CType(IniPntRes.ObjectId.GetObject(OpenMode.ForWrite), Entity)
          ' Break returns the ids of the new pieces. An empty list is treated as failure, and then
          ' the original is not erased. The transaction still commits, so the drawing stays as it
          ' was.
          newBrk = SupExtEntity.Break(brkEnt, brkPnts, False)
          If newBrk.Count = 0 Then
            Call ActEdt.EchoString("DS> Error Breaking Selected Object !!!", True)
          Else
            Call SupExtDatabase.ObjectErase(ActDbs, IniPntRes.ObjectId)
          End If
          myT.Commit()
        End Using
        ' The deletion prompt comes only after the break transaction has committed, so the user
        ' can pick one of the newly created pieces. That piece is erased in a transaction of its
        ' own.
        If promptKeywordRes.StringResult = "Delete" Then
          Dim promptEnt1Opts As New PromptEntityOptions(vbCrLf & "DS> Select Portion to Delete:")
          promptEnt1Opts.SetRejectMessage(vbCrLf & "Delect only linear objects !!!")
          Dim DelPntRes As PromptEntityResult = ActEdt.GetEntity(promptEnt1Opts)
          If DelPntRes.Status = PromptStatus.OK Then
            Using myT As Transaction = ActDbs.TransactionManager.StartTransaction()
              Call SupExtDatabase.ObjectErase(ActDbs, DelPntRes.ObjectId)
              myT.Commit()
            End Using
          End If
        End If
      End If
    End If
  End Sub
  ''' <summary>
  ''' Splits a linear curve into a user-given number of equal parts by breaking it at interior
  ''' points, then erases the original once pieces exist.
  ''' </summary>
  Public Sub BreakDivide()
    Call SupExtEditor.SetCommandHelp(ActEdt, "")
    Dim promptEntOpts As New PromptEntityOptions(vbCrLf & "DS> Select Object to Break:")
    promptEntOpts.SetRejectMessage(vbCrLf & "Select only linear objects !!!")
    Dim IniPntRes As PromptEntityResult = ActEdt.GetEntity(promptEntOpts)
    If IniPntRes.Status = PromptStatus.OK Then
      Dim inpOpt As New PromptIntegerOptions(vbCrLf & "DS> Number of Segments:")
      inpOpt.DefaultValue = 10
      Dim prpt As PromptIntegerResult = ActEdt.GetInteger(inpOpt)
      If prpt.Status = PromptStatus.OK Then
        Using myT As Transaction = ActDbs.TransactionManager.StartTransaction()
          Dim breakEnt As Entity = CType(IniPntRes.ObjectId.GetObject(OpenMode.ForWrite), Entity)
          If SupExtEntity.IsLinear(breakEnt) Then
            Dim brkPnts As New List(Of Point3d)
            Dim brkCrv As Curve = CType(breakEnt, Curve)
            Dim crvLen As Double = SupExtCurve.Length2D(brkCrv)
            ' N segments need N-1 interior points at multiples of crvLen / N. For example, a
            ' length of 50 in 5 segments gives breaks at 10, 20, 30 and 40. A count of 1 gives no
            ' points.
            Dim segLen As Double = crvLen / prpt.Value
            For segIdx As Integer = 1 To prpt.Value - 1
              brkPnts.Add(brkCrv.GetPointAtDist(segIdx * segLen))
            Next
            Dim newBrk As List(Of ObjectId) = SupExtEntity.Break(breakEnt, brkPnts, False)
            If newBrk.Count > 0 Then
              ' The original was opened for write, so it is erased directly inside the same
              ' transaction, and only when Break produced pieces.
              Call breakEnt.Erase()
            Else
              Call ActEdt.EchoString("DS> Error Breaking Selected Object !!!", True)
            End If
          Else
            Call ActEdt.EchoString("DS> Select Object Was Not Linear !!!", True)
          End If
          myT.Commit()
        End Using
      End If
    End If
  End Sub
  ''' <summary>
  ''' Breaks a linear curve every fixed distance from its start, leaving a shorter last piece when
  ''' the length is not an exact multiple.
  ''' </summary>
  Public Sub BreakMeasure()
    Call SupExtEditor.SetCommandHelp(ActEdt, "")
    Dim promptEntOpts As New PromptEntityOptions(vbCrLf & "DS> Select Object to Break:")
    promptEntOpts.SetRejectMessage(vbCrLf & "Select only linear objects !!!")
    Dim IniPntRes As PromptEntityResult = ActEdt.GetEntity(promptEntOpts)
    If IniPntRes.Status = PromptStatus.OK Then
      Dim inpOpt As New PromptDoubleOptions(vbCrLf & "DS> Length of Segments:")
      inpOpt.DefaultValue = 10
      ' Refusing zero keeps the For loop below from stepping by 0.
      inpOpt.AllowZero = False
      Dim prpt As PromptDoubleResult = ActEdt.GetDouble(inpOpt)
      If prpt.Status = PromptStatus.OK Then
        Using myT As Transaction = ActDbs.TransactionManager.StartTransaction()
          Dim breakEnt As Entity = CType(IniPntRes.ObjectId.GetObject(OpenMode.ForWrite), Entity)
          If SupExtEntity.IsLinear(breakEnt) Then
            Dim brkPnts As New List(Of Point3d)
            Dim brkCrv As Curve = CType(breakEnt, Curve)
            Dim crvLen As Double = SupExtCurve.Length2D(brkCrv)
            ' For example, a length of 25 with a step of 10 gives breaks at 10 and 20. A length of
            ' exactly 30 also adds a point at 30, the curve's end. A curve shorter than one step
            ' gives no points.
            For lenDis As Double = prpt.Value To crvLen Step prpt.Value
              brkPnts.Add(brkCrv.GetPointAtDist(lenDis))
            Next
            Dim newBrk As List(Of ObjectId) = SupExtEntity.Break(breakEnt, brkPnts, False)
            If newBrk.Count > 0 Then
              Call breakEnt.Erase()
            Else
              Call ActEdt.EchoString("DS> Error Breaking Selected Object !!!", True)
            End If
          Else
            Call ActEdt.EchoString("DS> Select Object Was Not Linear !!!", True)
          End If
          myT.Commit()
        End Using
      End If
    End If
  End Sub
  ''' <summary>
  ''' For each selected circle, builds a wipeout from points taken along the circle and adds it to
  ''' ActSpc. It then sets draw order so that the circles lie over their wipeouts.
  ''' </summary>
  Public Sub CircleClean()
    Call SupExtEditor.SetCommandHelp(ActEdt, "")
    ActEdt.WriteMessage(vbLf & "DS> Select Circle Objects ...")
    Dim valuesList As New List(Of TypedValue)
    ' The filter limits the selection to CIRCLE objects, which keeps the Circle cast below from
    ' failing.
    valuesList.Add(New TypedValue(DxfCode.Start, "CIRCLE"))
    Dim promptSelOpts As New SelectionFilter(valuesList.ToArray)
    Dim sel As PromptSelectionResult = ActEdt.GetSelection(promptSelOpts)
    If sel.Status = PromptStatus.OK Then
      Using myT As Transaction = ActDbs.TransactionManager.StartTransaction
        Dim insIds As New List(Of ObjectId)
        Dim insWids As New List(Of ObjectId)
        For Each insId As ObjectId In sel.Value.GetObjectIds
          Dim insCir As Circle = CType(insId.GetObject(OpenMode.ForRead), Circle)
          Dim insPty As List(Of Point3d) = SupExtEntity.Points(insCir, -1)
          Using insWip As New Wipeout()
            insWip.SetDatabaseDefaults()
            ' The circle's points are flattened to 2D and given a +Z normal, so the wipeout is
            ' built as a planar boundary.
            insWip.SetFrom(SupExtPoint2d.ToCollection(SupExtPoint3d.To2D(insPty)), New Vector3d(0, 0, 1))
            Call ActSpc.AppendEntity(insWip)
            Call myT.AddNewlyCreatedDBObject(insWip, True)
            Call insIds.Add(insCir.ObjectId)
            Call insWids.Add(insWip.ObjectId)
          End Using
        Next
        ' Wipeouts go to the top first and circles after them. This leaves each circle above the
        ' wipeout that masks what lies beneath it; reversing the two calls would hide the circles.
        Call ActSpc.MoveToTop(insWids)
        Call ActSpc.MoveToTop(insIds)
        myT.Commit()
      End Using
    End If
  End Sub
End Module
