' Provides editor commands that scale, rotate and offset selected drawing objects, and one command
' that strips external references and underlay or image definitions from the active drawing. Each
' command runs the same way: it collects its options through editor prompts, leaves quietly when
' any prompt is cancelled, and then changes the selected entities inside one transaction that it
' commits at the end. Several commands read their last-used options from the registry under the
' ZalvaVio key to use as prompt defaults, and write the new choices back. Angles are applied in
' radians, and every rotation turns about the world Z axis.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

Partial Public Module ObjCmdUtils

  ''' <summary>
  ''' Rescales a selection by the factor between two unit codes that the user chooses. The factor
  ''' comes from SupExtUnits.UnitScale, and the scaling is done about a single base point.
  ''' </summary>
  Public Sub ScaleUnits()
    SupGenEditor.ShowTextScreen(SupGenEditor.ActEdt)
    ' Prints each available unit code, right-aligned to three characters, followed by its name, so
    ' the user can pick codes for the two prompts below.
    For Each u As Integer In SupExtUnits.UnitList
      SupGenEditor.EchoString(SupGenEditor.ActEdt, SupGenStrings.RightChars(u.ToString, 3, " ") + ". " + SupExtUnits.UnitName(u), True)
    Next
    Dim uoc As PromptIntegerOptions = New PromptIntegerOptions("DS> Current Units:")
    ' Both prompts default to the drawing's insertion units, so accepting both defaults usually
    ' gives a factor of 1 and ends the command.
    uoc.DefaultValue = SupGenEditor.InsUnits(SupGenEditor.ActEdt)
    Dim uo As PromptIntegerResult = SupGenEditor.ActEdt.GetInteger(uoc)
    If uo.Status <> PromptStatus.OK Then Exit Sub
    Dim nuoc As PromptIntegerOptions = New PromptIntegerOptions("DS> Target Units:")
    nuoc.DefaultValue = SupGenEditor.InsUnits(SupGenEditor.ActEdt)
    Dim nuo As PromptIntegerResult = SupGenEditor.ActEdt.GetInteger(nuoc)
    If nuo.Status <> PromptStatus.OK Then Exit Sub

    Dim sf As Double = SupExtUnits.UnitScale(uo.Value, nuo.Value)
    ' The exact comparison with 1 only catches an identical pair of units. For any other factor
    ' the user must still make a selection.
    If sf.Equals(1) Then
      SupGenEditor.EchoString(SupGenEditor.ActEdt, "DS> Resulting Scale Factor is 1.0, Aborting", True)
    Else
      SupGenEditor.EchoString(SupGenEditor.ActEdt, "DS> Resulting Scale Factor: " + sf.ToString, True)
      Dim so As PromptSelectionResult = SupGenEditor.ActEdt.GetSelection
      If so.Status <> PromptStatus.OK Then Exit Sub
      Dim po As PromptPointOptions = New PromptPointOptions(vbNewLine + "DS> Base Point <0.0,0.0,0.0>:")
      po.AllowNone = True
      Dim pp As PromptPointResult = SupGenEditor.ActEdt.GetPoint(po)
      ' Accepting Enter (None) is treated like a picked point. The prompt text names the origin as
      ' the base point for that case.
      If pp.Status = PromptStatus.OK Or pp.Status = PromptStatus.None Then
        Using ltr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
          Dim ent As Entity
          For Each id As ObjectId In so.Value.GetObjectIds
            ' The fourth argument opens entities even when they are on locked layers, so locked
            ' objects in the selection are scaled as well.
            ent = CType(ltr.GetObject(id, OpenMode.ForWrite, False, True), Entity)
            ' With factor sf about base point B, a point at B+(1,0,0) moves to B+(sf,0,0). For
            ' example, a factor of 1000 turns a 2-unit line into a 2000-unit line.
            ent.TransformBy(Matrix3d.Scaling(sf, pp.Value))
          Next
          ltr.Commit()
        End Using
      End If
    End If
  End Sub ' ScaleUnits

  ''' <summary>
  ''' Scales each selected object by one typed factor about the centre of its own geometric extents,
  ''' so each object grows or shrinks in place rather than around a shared point.
  ''' </summary>
  Public Sub ScaleMiddle()
    SupGenEditor.SetCommandHelp(SupGenEditor.ActEdt, "")
    SupGenEditor.ActEdt.WriteMessage(vbLf + "DS> Select Objects ...")
    Dim filList As New List(Of TypedValue)()
    ' A start-type filter of "*" matches every entity type, so any object can be selected.
    filList.Add(New TypedValue(DxfCode.Start, "*"))

    Dim filter As New SelectionFilter(filList.ToArray())
    Dim selRes As PromptSelectionResult = SupGenEditor.ActEdt.GetSelection(filter)
    If selRes.Status <> PromptStatus.OK Then Exit Sub
    Dim optScl As PromptDoubleOptions = New PromptDoubleOptions(vbNewLine + "DS> Scale Factor:")
    Dim resScl As PromptDoubleResult = SupGenEditor.ActEdt.GetDouble(optScl)
    If resScl.Status <> PromptStatus.OK Then Exit Sub
    ' An exact factor of 1 would leave everything unchanged, so the command stops before opening a
    ' transaction.
    If resScl.Value.Equals(1) Then
      SupGenEditor.EchoString(SupGenEditor.ActEdt, "DS> Nothing To Do, Scale Factor One !!!", True)
      Exit Sub
    End If
    Dim ltr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
    Using (ltr)
      Dim ptg As Point3d
      Dim ent As Entity
      For Each id As ObjectId In selRes.Value.GetObjectIds
        ent = CType(id.GetObject(OpenMode.ForWrite), Entity)
        ' For example, a line from (0,0) to (10,0) with a factor of 2 has its centre at (5,0) and
        ' becomes (-5,0) to (15,0).
        ptg = SupGenExtents3d.Center(ent.GeometricExtents)
        ent.TransformBy(Matrix3d.Scaling(resScl.Value, ptg))
      Next
      ltr.Commit()
    End Using


  End Sub ' ScaleMiddle

  ''' <summary>
  ''' Asks for a Yes/No confirmation with No as the default button, and only a Yes answer continues.
  ''' </summary>
  Public Sub PurgeExternals()
    Dim smsg As String = "The current drawing should be saved before continuing because" + vbCrLf + _
          "the actions of this command cannot be undone with UNDO !!!" + _
        vbCrLf + vbCrLf + "Are you sure you want to continue?"
    Dim res As DialogResult = MessageBox.Show(smsg, "ZalvaVio Strip Dependencies", _
                                              MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                              MessageBoxDefaultButton.Button2)
    If res <> DialogResult.Yes Then Exit Sub
    Dim db As Database = Application.DocumentManager.MdiActiveDocument.Database
    Using ltr As Transaction = db.TransactionManager.StartTransaction()
      Using btr As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
        For Each id As ObjectId In btr
          Dim rec As BlockTableRecord = ltr.GetObject(id, OpenMode.ForWrite)
          ' Only block records flagged as attached or overlaid references are detached. Ordinary
          ' block definitions are left alone.
          If rec.IsFromExternalReference OrElse rec.IsFromOverlayReference Then
            ' The DetachXref method just detaches the xref from a drawing.
            db.DetachXref(rec.ObjectId)
          End If
        Next
      End Using
      ' The above will handle Xrefs.  The below will handle the xref-containing
      ' built-in dictionaries:

      Dim dict As DBDictionary = ltr.GetObject(db.NamedObjectsDictionaryId, OpenMode.ForWrite)
      ' extensions includes dwf and dwfx.
      Dim extensions As New List(Of String)(New String() {"ACAD_DGNDEFINITIONS", "ACAD_DWFDEFINITIONS", _
                                                          "ACAD_PDFDEFINITIONS", "ACAD_IMAGE_DICT"})
      ' Each listed dictionary in the named objects dictionary is handled only if it exists. Its
      ' entries are erased first, and then the container dictionary itself.
      For Each dictName As String In extensions
        If dict.Contains(dictName) Then
          Dim extDict As DBDictionary = ltr.GetObject(dict.GetAt(dictName), OpenMode.ForWrite)
          ' Every definition held in the dictionary is opened for write and erased.
          For Each item As DBDictionaryEntry In extDict
            Dim obj As Object = ltr.GetObject(item.Value, OpenMode.ForWrite)
            obj.Erase()
          Next
          extDict.Erase()
        End If
      Next

      ltr.Commit()
    End Using ' transaction
    ' Regenerates the display after the commit so that detached references and erased definitions
    ' disappear from view.
    SupGenEditor.ActEdt.Regen()

  End Sub ' PurgeExternals

  ''' <summary>
  ''' Rotates each selected object about the centre of its own extents by an angle typed in degrees,
  ''' which SupGenDouble.ToRadians converts before it is applied.
  ''' </summary>
  Public Sub RotateMiddle()
    SupGenEditor.SetCommandHelp(SupGenEditor.ActEdt, "")
    SupGenEditor.ActEdt.WriteMessage(vbLf + "DS> Select Objects ...")
    Dim filList As New List(Of TypedValue)()
    filList.Add(New TypedValue(DxfCode.Start, "*"))

    Dim filter As New SelectionFilter(filList.ToArray())
    Dim selRes As PromptSelectionResult = SupGenEditor.ActEdt.GetSelection(filter)
    If selRes.Status <> PromptStatus.OK Then Exit Sub
    Dim optScl As PromptDoubleOptions = New PromptDoubleOptions(vbNewLine + "DS> Rotation Angle:")
    Dim resScl As PromptDoubleResult = SupGenEditor.ActEdt.GetDouble(optScl)
    If resScl.Status <> PromptStatus.OK Then Exit Sub
    ' An exact zero angle is treated as nothing to do, and no transaction is started.
    If resScl.Value.Equals(0) Then
      SupGenEditor.EchoString(SupGenEditor.ActEdt, "DS> Nothing To Do, Zero Rotation Angle !!!", True)
      Exit Sub
    End If
    Dim ltr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
    Using (ltr)
      Dim ptg As Point3d
      Dim ent As Entity
      For Each id As ObjectId In selRes.Value.GetObjectIds
        ent = CType(id.GetObject(OpenMode.ForWrite), Entity)
        ptg = SupGenExtents3d.Center(ent.GeometricExtents)
        ' The axis (0,0,1) makes the turn happen in the XY plane. A positive angle turns
        ' counter-clockwise when seen from above.
        ent.TransformBy(Matrix3d.Rotation(SupGenDouble.ToRadians(resScl.Value), New Vector3d(0, 0, 1), ptg))
      Next
      ltr.Commit()
    End Using
  End Sub ' RotateMiddle


  ''' <summary>
  ''' Sets the rotation of text, mtext, multileader text, dimension text and block references. The
  ''' user picks one of four options, and the choice is remembered in the registry.
  ''' </summary>
  Public Sub RotateOptions()
    SupGenEditor.SetCommandHelp(SupGenEditor.ActEdt, "")
    Dim key As String = "ObjRotOpt"
    Dim sopt As String = SupGenRegistry.RegGetValue("ZalvaVio", "AppGenSet", key, "Twisthorz")
    Dim stab As String = Application.GetSystemVariable("CTAB").ToUpper
    Dim ival As Integer = Application.GetSystemVariable("TILEMODE") '0 is layout !
    Dim pko As New PromptKeywordOptions(vbNewLine + "DS> Option: ")
    pko.Keywords.Add("Absolute")
    pko.Keywords.Add("Horizontal")
    pko.Keywords.Add("Relative")
    pko.Keywords.Add("Twisthorz")
    pko.Keywords.Default = SupGenRegistry.RegGetValue("ZalvaVio", "AppGenSet", key, "Twisthorz")
    pko.AllowNone = True
    Dim wro As PromptResult = SupGenEditor.ActEdt.GetKeywords(pko)
    ' The last chosen option is both the default keyword and, after this line, the stored value
    ' for the next run.
    If wro.Status <> PromptStatus.OK And wro.Status <> PromptStatus.Keyword Then Exit Sub
    SupGenRegistry.RegPutValue("ZalvaVio", "AppGenSet", key, wro.StringResult)
    Dim abspi As Double = Double.NaN
    Dim relpi As Double = Double.NaN
    ' Only the first letter of the option is kept. "R" selects relative mode in the per-object
    ' branches below, and every other option applies abspi directly.
    Dim wopt As String = wro.StringResult.Substring(0, 1)
    Dim roto As Double = 0
    ' abspi starts as NaN and stays NaN if an angle prompt is cancelled, which ends the command at
    ' the check below. Relative mode sets abspi to 0 only to get past that check.
    Select Case wro.StringResult
      Case "Absolute"
        Dim atr As PromptAngleOptions = New PromptAngleOptions(vbNewLine + "DS> Absolute Angle: ")
        atr.DefaultValue = 0
        Dim dba As PromptDoubleResult = SupGenEditor.ActEdt.GetAngle(atr)
        If dba.Status = PromptStatus.OK Then
          abspi = dba.Value
        End If
      Case "Horizontal"
        abspi = 0
      Case "Relative"
        Dim atr As PromptAngleOptions = New PromptAngleOptions(vbNewLine + "DS> Relative Angle: ")
        Dim dbr As PromptDoubleResult = SupGenEditor.ActEdt.GetAngle(atr)
        If dbr.Status = PromptStatus.OK Then
          relpi = dbr.Value
          abspi = 0
        End If
      ' Cancels the view twist so that objects read horizontally in a twisted view. For example, a
      ' VIEWTWIST of 0.5 gives 2π−0.5 ≈ 5.783 radians, which equals −0.5 within a full turn.
      Case "Twisthorz"
        abspi = CDbl(2 * Math.PI - Application.GetSystemVariable("VIEWTWIST"))
    End Select
    If Double.IsNaN(abspi) Then Exit Sub
    ' Build the filter list so that only rotable objects are selected.
    Dim flst As New List(Of TypedValue)()
    ' The filter keeps the selection to the five entity types that the branches below can rotate.
    flst.Add(New TypedValue(DxfCode.Start, "DIMENSION,INSERT,MTEXT,MULTILEADER,TEXT"))
    Dim filt As New SelectionFilter(flst.ToArray())
    Dim so As PromptSelectionResult = SupGenEditor.ActEdt.GetSelection(filt)
    If so.Status <> PromptStatus.OK Then Exit Sub
    Dim tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
    Using (tr)
      Dim br As BlockReference
      Dim dt As DBText
      Dim ml As MLeader
      Dim mt As MText
      Dim dm As Dimension
      For Each id As ObjectId In so.Value.GetObjectIds
        ' Dispatches on the runtime class name. Dimension classes are matched by their "Dimension"
        ' suffix so that every dimension subtype takes the same branch.
        If Not id.ObjectClass.Name = "AcDbBlockReference" Then
          If Not id.ObjectClass.Name = "AcDbText" Then
            If Not id.ObjectClass.Name = "AcDbMLeader" Then
              If Not id.ObjectClass.Name = "AcDbMText" Then
                If Not id.ObjectClass.Name.EndsWith("Dimension") Then
                  SupGenEditor.EchoString(SupGenEditor.ActEdt, "DS> Object: " + id.ObjectClass.Name + " Currently Unsupported ... Contact AlreMex !", True)
                Else
                  dm = CType(id.GetObject(OpenMode.ForWrite), Dimension)
                  Using dm
                    ' IIf evaluates both branches, so TextRotation + relpi is always computed. For
                    ' the other options relpi is NaN and that result is thrown away.
                    roto = CDbl(IIf(wopt = "R", dm.TextRotation + relpi, abspi))
                    dm.TextRotation = roto
                  End Using
                End If
              Else
                mt = CType(id.GetObject(OpenMode.ForWrite), MText)
                Using mt
                  roto = CDbl(IIf(wopt = "R", mt.Rotation + relpi, abspi))
                  mt.Rotation = roto
                End Using
              End If
            Else
              ml = CType(id.GetObject(OpenMode.ForWrite), MLeader)
              Using ml
                mt = ml.MText
                Using mt
                  roto = CDbl(IIf(wopt = "R", mt.Rotation + relpi, abspi))
                  mt.Rotation = roto
                  ' The rotated text is written back through the leader's MText property after it
                  ' is edited.
                  ml.MText = mt
                End Using
              End Using
            End If
          Else
            dt = CType(id.GetObject(OpenMode.ForWrite), DBText)
            Using dt
              roto = CDbl(IIf(wopt = "R", dt.Rotation + relpi, abspi))
              dt.Rotation = roto
            End Using
          End If
        Else
          br = CType(id.GetObject(OpenMode.ForWrite), BlockReference)
          Using br
            ' Block references are turned about their insertion point by the difference between
            ' the target and the current rotation. For example, a current rotation of 0.3 with a
            ' target of 0 turns the block by −0.3, leaving it at 0. In relative mode the block is
            ' turned by relpi itself.
            roto = CDbl(IIf(wopt = "R", relpi, abspi - br.Rotation))
            br.TransformBy(Matrix3d.Rotation(roto, New Vector3d(0, 0, 1), br.Position))
          End Using
        End If
      Next
      tr.Commit()
    End Using


  End Sub ' RotateOptions

  ''' <summary>
  ''' Creates offset copies of each selected curve using two calls to SupExtCurve.Offsets, one with
  ''' "N" and one with "R", and can move all new objects onto the current layer.
  ''' </summary>
  Public Sub OffsetsDual()
    SupGenEditor.SetCommandHelp(SupGenEditor.ActEdt, "")
    SupGenEditor.ActEdt.WriteMessage(vbLf + "DS> Select Objects ...")
    Dim filList As New List(Of TypedValue)()
    ' Only the listed curve types can be selected. Any selected object that is not a Curve is
    ' still skipped further down.
    filList.Add(New TypedValue(DxfCode.Start, "ARC,LINE,MLINE,POLYLINE,LWPOLYLINE,SPLINE"))
    Dim filter As New SelectionFilter(filList.ToArray())
    Dim selRes As PromptSelectionResult = SupGenEditor.ActEdt.GetSelection(filter)
    If selRes.Status <> PromptStatus.OK Then Exit Sub
    Dim codist As PromptDistanceOptions = New PromptDistanceOptions(vbNewLine + "DS> Offset Distance:")
    ' The distance and layer choice from the last run, stored under ObjOfsTwo, become the prompt
    ' defaults. The first default distance is 10.0.
    codist.DefaultValue = SupGenRegistry.RegGetValue("ZalvaVio", "ObjOfsTwo", "OffDis", 10.0)
    Dim codres As PromptDoubleResult = _
    SupGenEditor.ActEdt.GetDistance(codist)
    If codres.Status <> PromptStatus.OK Then Exit Sub

    Dim siop As PromptKeywordOptions = _
    New PromptKeywordOptions(vbNewLine + "DS> Offset Layer:")
    siop.Keywords.Add("Current")
    siop.Keywords.Add("Object")
    siop.Keywords.Default = SupGenRegistry.RegGetValue("ZalvaVio", "ObjOfsTwo", "OffLay", "Object")

    Dim siores As PromptResult = SupGenEditor.ActEdt.GetKeywords(siop)
    If siores.Status <> PromptStatus.OK Then Exit Sub

    Dim ids As New List(Of ObjectId)

    ' Both settings are saved only after both prompts have succeeded, so a cancelled prompt leaves
    ' the stored values unchanged.
    SupGenRegistry.RegPutValue("ZalvaVio", "ObjOfsTwo", "OffDis", codres.Value)
    SupGenRegistry.RegPutValue("ZalvaVio", "ObjOfsTwo", "OffLay", siores.StringResult)


    Dim tr As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
    Using (tr)
      Dim cv As Curve
      For Each id As ObjectId In selRes.Value.GetObjectIds
        cv = TryCast(id.GetObject(OpenMode.ForRead), Curve)
        If cv Is Nothing Then Continue For
        ' The object ids returned by both calls are collected so that the layer step below can
        ' reach every created object.
        ids.AddRange(SupExtCurve.Offsets(cv, "N", codres.Value, 0))
        ids.AddRange(SupExtCurve.Offsets(cv, "R", codres.Value, 0))
      Next
      ' With "Object", the new curves keep the layer that the offset calls give them. With
      ' "Current", each one is moved onto the drawing's current layer (Clayer).
      If siores.StringResult = "Current" Then
        Dim enz As Entity
        For Each id As ObjectId In ids
          enz = CType(id.GetObject(OpenMode.ForWrite), Entity)
          enz.LayerId = SupExtDatabase.ActDbs.Clayer
        Next
      End If
      tr.Commit()
    End Using ' transaction
  End Sub ' OffsetsDual
End Module
