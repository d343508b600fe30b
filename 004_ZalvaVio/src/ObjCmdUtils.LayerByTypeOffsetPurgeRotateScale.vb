' Provides editing commands for the active drawing. They can move entities onto layers named after
' their DXF type, offset curves to both sides, strip external references and attachment
' dictionaries, rotate or scale entities about the centre of their own extents, and set the
' rotation of text, blocks, leaders and dimensions. The interactive commands clear command help,
' prompt for a selection and values, and return early on any non-OK answer. They then change
' objects inside one transaction committed at the end. The offset distance, offset layer and
' rotation option are read from and written back to the registry, so the next run offers the last
' answer.
Imports DotNetSupp
Imports Bricscad.ApplicationServices.Application
Imports Autodesk.AutoCAD.EditorInput
Imports Teigha.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports ACW = Autodesk.AutoCAD.Windows

Partial Public Module ObjCmdUtils

  ''' <summary>
  ''' Puts each selected entity on a layer named after its DXF class name, creating that layer the
  ''' first time it is needed. For example, two LINEs and a CIRCLE end up on layers LINE and CIRCLE,
  ''' and LINE is created only once because the second line finds it through T.Has.
  ''' </summary>
  Public Sub LayerByType()

    SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

    Dim TRsl As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection()
    If TRsl.Status <> PromptStatus.OK Then Return

    ' The start time is kept only for the elapsed-seconds report echoed after the commit.
    Dim STim As DateTime = Now

    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Processing Objects ... ", False)
    ' DoEvents lets the echoed message appear before the loop runs.
    DoEvents()

    Using TR As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

      ' The layer table is opened for write before the loop so missing layers can be added inside
      ' it.
      Dim T As LayerTable = SupExtDatabase.ActDbs.LayerTableId.GetObject(OpenMode.ForWrite)

      For Each ID As ObjectId In TRsl.Value.GetObjectIds

        Dim CLayName As String = ID.ObjectClass.DxfName
        ' Erased objects are not opened, and entities on locked layers are still opened for write,
        ' so their layer can be changed too.
        Dim EE As Entity = ID.GetObject(OpenMode.ForWrite, False, True)

        ' The check means each DXF name gets exactly one layer record, however many entities share
        ' it.
        If T.Has(CLayName) = False Then
          Using NewLayer As New LayerTableRecord
            NewLayer.Name = CLayName
            T.Add(NewLayer)
          End Using
        End If

        ' The indexer returns the id of the named record, which exists at this point whether it
        ' was just added or already present.
        EE.LayerId = T(CLayName)

      Next

      TR.Commit()

    End Using

    ' The elapsed time is printed to four decimals; for example 1.23456 s shows as "1.2346
    ' Seconds".
    SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Processing Objects ... " & Now.Subtract(STim).TotalSeconds.ToString("0.0000 Seconds"), True)
    DoEvents()

  End Sub

  ''' <summary>
  ''' Offsets each selected curve by one distance. It calls SupExtCurve.Offsets twice per curve,
  ''' with option codes N and R, and collects every returned id so the layer of all new objects can
  ''' be set afterwards.
  ''' </summary>
  Sub OffsetsDual()

    ' ======================================================================
    ' == Offset Objects on both sides at same distance on current layer   ==
    ' ======================================================================

    SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

    SupExtEditor.ActEdt.WriteMessage(ControlChars.Lf & "DS> Select Objects ...")

    Dim TyVa As New List(Of TypedValue)
    ' Comma-separated values in the start code match any of the listed DXF types.
    TyVa.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))

    Dim SFil As New SelectionFilter(TyVa.ToArray)
    Dim TRsl As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(SFil)
    If TRsl.Status <> PromptStatus.OK Then Return

    Dim PDOp As New PromptDistanceOptions(ControlChars.CrLf & "DS> Offset Distance:")
    ' The default is the last distance used, or 10.0 on the first run.
    PDOp.DefaultValue = GenRegistry.RegGetValue("ZalvaVio", "ObjOfsTwo", "OffDis", 10.0)

    Dim PDRs As PromptDoubleResult = SupExtEditor.ActEdt.GetDistance(PDOp)
    ' The comparison evaluates left to right as (Status <> OK) = True, so any non-OK answer ends
    ' the command before anything is stored.
    If PDRs.Status <> PromptStatus.OK = True Then Return

    Dim PKOp As New PromptKeywordOptions(ControlChars.CrLf & "DS> Offset Layer:")
    PKOp.Keywords.Add("Current")
    PKOp.Keywords.Add("Object")
    ' The default is the last choice, or Object on the first run; any answer other than Current
    ' leaves the new objects' layers as created.
    PKOp.Keywords.Default = GenRegistry.RegGetValue("ZalvaVio", "ObjOfsTwo", "OffLay", "Object")

    Dim PRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(PKOp)
    If PRes.Status <> PromptStatus.OK = True Then Return

    ' ======================================================================

    Dim OIst As New List(Of ObjectId)

    ' Values are saved only after both prompts succeed, so a cancelled run keeps the previous
    ' defaults.
    GenRegistry.RegPutValue("ZalvaVio", "ObjOfsTwo", "OffDis", PDRs.Value)
    GenRegistry.RegPutValue("ZalvaVio", "ObjOfsTwo", "OffLay", PRes.StringResult)

    Using TR As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

      For Each ID As ObjectId In TRsl.Value.GetObjectIds

        ' Any selected object that is not a Curve is skipped.
        Dim CDBO As Curve = TryCast(ID.GetObject(OpenMode.ForRead), Curve)
        If CDBO Is Nothing Then Continue For

        OIst.AddRange(SupExtCurve.Offsets(CDBO, "N", PDRs.Value, 0.0))      ' NOtMim .. NOL INtersect, No Not Minsize
        OIst.AddRange(SupExtCurve.Offsets(CDBO, "R", PDRs.Value, 0.0))      ' RemIM .. REM MIN, Remove In out Not Minsize

      Next

      ' Layers are reassigned in the same transaction, after offsets for every selected curve
      ' exist, by reopening each new entity for write.
      If PRes.StringResult = "Current" Then

        For Each ID As ObjectId In OIst
          Dim E As Entity = ID.GetObject(OpenMode.ForWrite)
          E.LayerId = SupExtDatabase.ActDbs.Clayer
        Next

      End If

      TR.Commit()

    End Using

  End Sub

  ''' <summary>
  ''' Detaches every xref and overlay block, then erases the contents of four named-object
  ''' dictionaries along with the dictionaries themselves. A Yes/No confirmation comes first because
  ''' the message states UNDO cannot reverse the work.
  ''' </summary>
  Public Sub PurgeExternals()

    Dim MsgStr As String = _
    "The current drawing should be saved before continuing because" & ControlChars.CrLf & _
    "the actions of this command cannot be undone with UNDO !!!" & ControlChars.CrLf & ControlChars.CrLf & _
    "Are you sure you want to continue?"

    ' The second button (No) is the default, so pressing Enter cancels; any answer other than Yes
    ' returns.
    If MessageBox.Show(MsgStr, "ZalvaVio Strip Dependencies", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Return

    Dim DWGd As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

    Using TR As Transaction = DWGd.TransactionManager.StartTransaction()

      ' Remove External Referenced Drawings
      Using BlkT As BlockTable = DWGd.BlockTableId.GetObject(OpenMode.ForRead)

        For Each BtrId As ObjectId In BlkT
          ' Every block record is opened for write, including those that are not references.
          Dim BlkR As BlockTableRecord = TR.GetObject(BtrId, OpenMode.ForWrite)
          If BlkR.IsFromExternalReference OrElse _
            BlkR.IsFromOverlayReference Then
            ' DetachXref is given the reference's block record id.
            DWGd.DetachXref(BlkR.ObjectId)
          End If
        Next

      End Using

      ' ======================================================================

      Dim nodDict As DBDictionary = TR.GetObject(DWGd.NamedObjectsDictionaryId, OpenMode.ForWrite)

      ' These keys are looked up in the named objects dictionary; they hold DGN, DWF and PDF
      ' underlay definitions and image definitions.
      Dim NamD As New List(Of String)(New String() {"ACAD_DGNDEFINITIONS", "ACAD_DWFDEFINITIONS", _
                                                    "ACAD_PDFDEFINITIONS", "ACAD_IMAGE_DICT"})

      For Each SSub As String In NamD

        ' Absent dictionaries are skipped, so a drawing without, for example, any PDF underlay
        ' still passes.
        If nodDict.Contains(SSub) = True Then

          Dim EOId As ObjectId = nodDict.GetAt(SSub)
          Dim SDic As DBDictionary = TR.GetObject(EOId, OpenMode.ForWrite)

          For Each Entry As DBDictionaryEntry In SDic

            ' Obj is typed As Object, so Erase is a late-bound call on whatever object the entry
            ' opens.
            Dim Obj As Object = TR.GetObject(Entry.Value, OpenMode.ForWrite)
            Obj.Erase()
          Next

          ' The subdictionary itself is erased only after all its entries.
          SDic.Erase()

        End If

      Next

      TR.Commit()

    End Using

    ' The regen redraws the view after the commit so the removed references and underlays
    ' disappear.
    SupExtEditor.ActEdt.Regen()

  End Sub

  ''' <summary>
  ''' Rotates each selected entity about the Z axis through the centre SupExtExtents3d.Center gives
  ''' for that entity's own extents. The typed value goes through GenDouble.ToRadians before the
  ''' rotation matrix is built.
  ''' </summary>
  Public Sub RotateMiddle()

    ' ====================================================================
    ' == Rotate Standalone Drawing Objects And Other Objects In Layout ==
    ' ====================================================================

    SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

    SupExtEditor.ActEdt.WriteMessage(ControlChars.Lf & "DS> Select Objects ...")

    Dim TyAl As New List(Of TypedValue)
    ' The "*" start code accepts every entity type.
    TyAl.Add(New TypedValue(DxfCode.Start, "*"))

    Dim SFil As New SelectionFilter(TyAl.ToArray)
    Dim TRsl As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(SFil)
    If TRsl.Status <> PromptStatus.OK Then Return

    Dim PDOp As New PromptDoubleOptions(ControlChars.CrLf & "DS> Rotation Angle:")
    Dim PRes As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(PDOp)
    If PRes.Status <> PromptStatus.OK Then Return

    ' Only an exact zero stops here; any small nonzero angle still runs.
    If PRes.Value.Equals(0.0) = True Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Nothing To Do, Zero Rotation Angle !!!", True)
      Return
    End If

    ' ====================================================================

    Using TR As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

      For Each ID As ObjectId In TRsl.Value.GetObjectIds

        Dim OBjE As Entity = ID.GetObject(OpenMode.ForWrite)

        ' The pivot is recomputed per entity, so each object turns about its own centre rather
        ' than a shared point.
        Dim Midd As Point3d = SupExtExtents3d.Center(OBjE.GeometricExtents)
        OBjE.TransformBy(Matrix3d.Rotation(GenDouble.ToRadians(PRes.Value), New Vector3d(0, 0, 1), Midd))

      Next

      TR.Commit()

    End Using

  End Sub

  ''' <summary>
  ''' Sets the rotation of text, multiline text, leader text, dimension text and block references.
  ''' An option keyword picks an absolute target angle, zero, an angle that counters the view twist,
  ''' or a relative increment. The option is chosen first and the angle resolved, and only then are
  ''' objects selected.
  ''' </summary>
  Public Sub RotateOptions()

    ' ======================================================================================
    ' == Use AutoCAD Text Rotation Options For Any Object With Real Or Direct Rotation    ==
    ' ======================================================================================

    SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

    Const OptName As String = "ObjRotOpt"
    Dim SaveLy As String = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", OptName, "Twisthorz")

    ' ======================================================================

    Dim CtaB As String = GetSystemVariable("CTAB").ToUpper
    Dim TILMd As Integer = GetSystemVariable("TILEMODE")

    Dim PKOp As New PromptKeywordOptions(ControlChars.CrLf & "DS> Option: ")
    PKOp.Keywords.Add("Absolute")
    PKOp.Keywords.Add("Horizontal")
    PKOp.Keywords.Add("Relative")
    PKOp.Keywords.Add("Twisthorz")
    PKOp.Keywords.Default = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", OptName, "Twisthorz")
    ' With AllowNone, an empty answer returns None, which the check below accepts along with OK.
    PKOp.AllowNone = True

    Dim PRes As PromptResult = SupExtEditor.ActEdt.GetKeywords(PKOp)
    If (PRes.Status <> PromptStatus.OK = True) And (PRes.Status <> PromptStatus.None = True) Then Return

    ' The option is stored before the angle prompts, so it becomes the default even if a later
    ' prompt is cancelled.
    GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", OptName, PRes.StringResult)

    ' ======================================================================

    Dim AbsA As Double = Double.NaN
    ' NaN marks "no angle chosen": cancelling the Absolute or Relative angle prompt leaves AbsA as
    ' NaN, and the check below then ends the command.
    Dim RelA As Double = Double.NaN
    Dim AhZV As String

    Dim TRot As Double = 0.0

    ' The first letter later selects the formula per object: "R" uses the relative formulas, and
    ' every other option uses AbsA.
    AhZV = PRes.StringResult.Substring(0, 1)

    Select Case PRes.StringResult

      Case "Absolute"

        Dim PAOp As New PromptAngleOptions(ControlChars.CrLf & "DS> Absolute Angle: ")
        PAOp.DefaultValue = 0.0

        Dim PAAn As PromptDoubleResult = SupExtEditor.ActEdt.GetAngle(PAOp)
        If PAAn.Status = PromptStatus.OK Then AbsA = PAAn.Value

      Case "Horizontal"

        AbsA = 0.0

      Case "Relative"

        Dim PAOp As New PromptAngleOptions(ControlChars.CrLf & "DS> Relative Angle: ")

        Dim RelB As PromptDoubleResult = SupExtEditor.ActEdt.GetAngle(PAOp)
        ' Both statements after Then belong to the single-line If, so on a cancel neither is set.
        If RelB.Status = PromptStatus.OK Then RelA = RelB.Value : AbsA = 0.0

      Case "Twisthorz"

        ' The target counters the view twist; for example, a twist of π/2 gives 2π − π/2 = 3π/2.
        AbsA = 2 * Math.PI - GetSystemVariable("VIEWTWIST")

    End Select

    If Double.IsNaN(AbsA) = True Then Return

    ' ======================================================================

    Dim TyVa As New List(Of TypedValue)
    TyVa.Add(New TypedValue(DxfCode.Start, "DIMENSION,INSERT,MTEXT,MULTILEADER,TEXT"))

    Dim SFil As New SelectionFilter(TyVa.ToArray)
    Dim TRsl As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(SFil)
    If TRsl.Status <> PromptStatus.OK Then Return

    Using TR As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

      For Each ID As ObjectId In TRsl.Value.GetObjectIds

        ' The dispatch uses the runtime class name; dimension subclasses fall to Case Else and are
        ' matched by suffix.
        Select Case ID.ObjectClass.Name

          Case "AcDbBlockReference"

            Using BRef As BlockReference = ID.GetObject(OpenMode.ForWrite)
              ' In absolute mode a block turns by the difference from its current rotation, e.g.
              ' 0.5 current and 1.5 target turns it by 1.0 about its insertion point. In relative
              ' mode it turns by RelA.
              TRot = IIf(AhZV = "R", RelA, AbsA - BRef.Rotation)
              BRef.TransformBy(Matrix3d.Rotation(TRot, New Vector3d(0, 0, 1), BRef.Position))
            End Using

          Case "AcDbText"

            Using TObj As DBText = ID.GetObject(OpenMode.ForWrite)
              ' For text, Relative sets Rotation to the current value plus RelA. This is the
              ' same sign as blocks.
              TRot = IIf(AhZV = "R", TObj.Rotation + RelA, AbsA)
              TObj.Rotation = TRot
            End Using

          Case "AcDbMLeader"

            Using MlOb As MLeader = ID.GetObject(OpenMode.ForWrite)
              Using MTxt As MText = MlOb.MText

                TRot = IIf(AhZV = "R", MTxt.Rotation + RelA, AbsA)
                MTxt.Rotation = TRot
                ' The rotated MText is assigned back so the leader takes the new rotation.
                MlOb.MText = MTxt

              End Using
            End Using

          Case "AcDbMText"

            Using TObj As MText = ID.GetObject(OpenMode.ForWrite)
              TRot = IIf(AhZV = "R", TObj.Rotation + RelA, AbsA)
              TObj.Rotation = TRot
            End Using

          Case Else

            ' Any class name ending in "Dimension" has only its text rotation changed; its
            ' geometry is left as is.
            If ID.ObjectClass.Name.EndsWith("Dimension") = True Then

              Using DObj As Dimension = ID.GetObject(OpenMode.ForWrite)
                TRot = IIf(AhZV = "R", DObj.TextRotation + RelA, AbsA)
                DObj.TextRotation = TRot
              End Using

            Else

              ' Unsupported classes are reported and left unchanged, and the loop continues.
              SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Object: " & ID.ObjectClass.Name & " Currently Unsupported ... Contact AlreMex !", True)

            End If


        End Select

      Next

      TR.Commit()

    End Using

  End Sub

  ''' <summary>
  ''' Scales each selected entity by the typed factor about the centre SupExtExtents3d.Center gives
  ''' for that entity's own extents.
  ''' </summary>
  Public Sub ScaleMiddle()

    ' ====================================================================
    ' == Scale Standalone Drawing Objects And Other Objects In Layout   ==
    ' ====================================================================

    SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")

    SupExtEditor.ActEdt.WriteMessage(ControlChars.Lf & "DS> Select Objects ...")

    Dim TyAl As New List(Of TypedValue)
    TyAl.Add(New TypedValue(DxfCode.Start, "*"))

    Dim SFil As New SelectionFilter(TyAl.ToArray)
    Dim TRsl As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(SFil)
    If TRsl.Status <> PromptStatus.OK Then Return

    Dim PDOp As New PromptDoubleOptions(ControlChars.CrLf & "DS> Scale Factor:")
    Dim PRes As PromptDoubleResult = SupExtEditor.ActEdt.GetDouble(PDOp)
    If PRes.Status <> PromptStatus.OK Then Return

    ' Only an exact 1.0 stops here; any other factor runs.
    If PRes.Value.Equals(1.0) = True Then
      SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Nothing To Do, Scale Factor One !!!", True)
      Return
    End If

    ' ====================================================================

    Using TR As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

      For Each ID As ObjectId In TRsl.Value.GetObjectIds

        Dim OBjE As Entity = ID.GetObject(OpenMode.ForWrite)

        Dim Midd As Point3d = SupExtExtents3d.Center(OBjE.GeometricExtents)
        ' Each entity is scaled about its own centre, so objects grow or shrink in place and their
        ' centres stay where they were.
        OBjE.TransformBy(Matrix3d.Scaling(PRes.Value, Midd))

      Next

      TR.Commit()

    End Using

  End Sub

End Module
