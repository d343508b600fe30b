' Commands that read and rewrite the attribute references of block inserts in the active drawing,
' working through the shared editor, database and current space (ActEdt, ActDbs, ActSpc). Each
' command first gathers everything from the user through prompts. It then does its edits inside
' one transaction and commits only at the end, so leaving before the commit discards the changes.
' Some commands keep their last answer or mode under the "ZalvaVio" registry key between runs,
' through RegGetValue and RegPutValue. Attributes pass through the GetAttributes and SetAttributes
' helpers as tag-to-value dictionaries.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Windows
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Public Module AttCmdUtils


    ''' <summary>
    ''' Fills one chosen attribute on each picked insert with the nearest TEXT or MTEXT within a
    ''' radius of the insert's position. A text already used is never used again. Inserts are
    ''' handled in selection order, so an earlier insert wins a contested text. For example, with
    ''' radius 2.5 and two texts at distances 1.0 and 2.0 from both inserts, the first insert gets
    ''' the 1.0 text and the second gets the 2.0 text.
    ''' </summary>
    Public Sub AttrAcquire()
        SetCommandHelp(ActEdt, "")
        'select all text, mast mtext
        Dim tvs As New List(Of TypedValue)
        ' The comma list in the start filter matches either entity type, and SelectAll searches
        ' the whole drawing rather than asking the user.
        tvs.Add(New TypedValue(DxfCode.Start, "MTEXT,TEXT"))
        Dim pfsr As PromptSelectionResult = ActEdt.SelectAll(New SelectionFilter(tvs.ToArray))
        ' When the drawing has no text at all, the command warns and stops before any prompt.
        If pfsr.Status = PromptStatus.OK Then
            Dim acqedtobjids As New List(Of ObjectId)
            Dim textobjids As New List(Of ObjectId)(pfsr.Value.GetObjectIds)
            'messages section
            Dim isdel As Boolean = Application.GetSystemVariable("DELOBJ") > 0
            If isdel = True Then
                ActEdt.EchoString("DS> NOTICE: Acquired Annotation Will Be Deleted !!!", True)
            End If
            'get distance
            Dim prdo As New PromptDistanceOptions(vbCrLf & "DS> Search Radius:")
            ' The search radius defaults to the current TEXTSIZE.
            prdo.DefaultValue = Application.GetSystemVariable("TEXTSIZE")
            Dim prd As PromptDoubleResult = ActEdt.GetDistance(prdo)
            If prd.Status = PromptStatus.OK Then
                Dim tvs1 As New List(Of TypedValue)
                tvs1.Add(New TypedValue(DxfCode.Start, "INSERT"))
                ' Group code 66 set to 1 limits the selection to inserts that carry attributes.
                tvs1.Add(New TypedValue(DxfCode.HasSubentities, 1))
                ActEdt.WriteMessage(vbLf & "DS> Select Inserts ...")
                Dim pfsr1 As PromptSelectionResult = ActEdt.GetSelection(New SelectionFilter(tvs1.ToArray))
                If pfsr1.Status = PromptStatus.OK Then
                    ' Tag names from every selected insert are gathered through CheckAdd so the
                    ' user can choose among them.
                    Dim tagnames As New List(Of String)
                    Dim inids As New List(Of ObjectId)(pfsr1.Value.GetObjectIds)
                    Using trx As Transaction = ActDbs.TransactionManager.StartTransaction()
                        For Each inid As ObjectId In inids
                            Dim inbref As BlockReference = inid.GetObject(OpenMode.ForRead)
                            Dim atts As Dictionary(Of String, String) = GetAttributes(inbref)
                            For Each att As KeyValuePair(Of String, String) In atts
                                CheckAdd(tagnames, att.Key)
                            Next
                        Next
                        trx.Commit()
                    End Using
                    Dim seltag As String = ""
                    ' With exactly one tag there is nothing to choose, so the picker is skipped.
                    If tagnames.Count = 1 Then
                        seltag = tagnames(0)
                    Else
                        seltag = GenSelectMod.SelectItem("Select Atttribute Tag", ToDictionary(tagnames, ""), False)
                    End If
                    'inserts with att resets
                    If IsValid(seltag) Then
                        'finally a transaction
                        Using trx As Transaction = ActDbs.TransactionManager.StartTransaction()
                            For Each inid As ObjectId In inids
                                Dim inbref As BlockReference = inid.GetObject(OpenMode.ForRead)
                                Dim atts As Dictionary(Of String, String) = GetAttributes(inbref)
                                ' Inserts without the chosen tag are skipped and take no text.
                                If atts.ContainsKey(seltag) Then
                                    Dim minoid As ObjectId = ObjectId.Null
                                    ' Starting at Double.MaxValue lets the first candidate within
                                    ' the radius become the current nearest.
                                    Dim mindist As Double = Double.MaxValue
                                    Dim acqtext As String = ""
                                    Dim mintext As String = ""
                                    For Each curoid As ObjectId In textobjids
                                        ' Texts claimed by an earlier insert are left out, which
                                        ' keeps each text tied to one insert.
                                        If acqedtobjids.Contains(curoid) = False Then
                                            Dim curedt As Entity = curoid.GetObject(OpenMode.ForRead)
                                            Dim curpos As New Point3d
                                            If TypeOf curedt Is DBText Then
                                                Dim dbt As DBText = curedt
                                                curpos = dbt.Position
                                                ' acqtext is overwritten for every candidate, so
                                                ' only mintext holds the value of the nearest one.
                                                acqtext = dbt.TextString
                                            ElseIf TypeOf curedt Is MText Then
                                                Dim mt As MText = curedt
                                                curpos = mt.Location
                                                acqtext = mt.Text
                                            End If
                                            ' Distance is measured from the block's insertion
                                            ' point to the text position, or to the location for
                                            ' MTEXT.
                                            Dim curdist As Double = inbref.Position.DistanceTo(curpos, False)
                                            If curdist <= prd.Value Then
                                                ' The test is strictly less-than, so on equal
                                                ' distances the text found first is kept.
                                                If curdist < mindist Then
                                                    minoid = curoid
                                                    mindist = curdist
                                                    mintext = acqtext
                                                End If
                                            End If
                                        End If
                                    Next
                                    ' minoid stays Null when no unused text lies within the
                                    ' radius, and the attribute keeps its old value.
                                    If minoid.IsValid Then
                                        atts(seltag) = mintext
                                        inbref.SetAttributes(atts)
                                        ' Marking the text as used here is what stops later
                                        ' inserts from taking it.
                                        acqedtobjids.Add(minoid)
                                    End If
                                End If
                            Next
                            If isdel = True Then
                                ' Only texts that were actually copied are erased, and the erase
                                ' happens before the commit, inside the same transaction.
                                ObjectErase(ActDbs, acqedtobjids)
                            End If
                            trx.Commit()
                        End Using
                    End If
                End If
            End If
        Else
            ActEdt.EchoString("DS> Current Drawing Contains No Text/Mtext !!!", True)
        End If
    End Sub


    ''' <summary>
    ''' Sets the Z coordinate of every attribute on the selected inserts, keeping each attribute's X
    ''' and Y.
    ''' </summary>
    Public Sub AttrElevate()
        SetCommandHelp(ActEdt, "")
        Dim RegKey As String = "AttSetElv"
        Dim tvs As New List(Of TypedValue)
        tvs.Add(New TypedValue(DxfCode.Start, "INSERT"))
        tvs.Add(New TypedValue(DxfCode.HasSubentities, 1))
        ActEdt.WriteMessage(vbLf & "DS> Select Inserts w/Attributes ...")
        Dim pfsr As PromptSelectionResult = ActEdt.GetSelection(New SelectionFilter(tvs.ToArray))
        If pfsr.Status = PromptStatus.OK Then
            'set elevaton
            Dim prso As New PromptStringOptions(vbCrLf & "DS> New Elevation (Enter Block for Insert Elev):")
            ' The default is the answer from the last run, or "Block" the first time.
            prso.DefaultValue = RegGetValue("ZalvaVio", RegKey, "DefVal", "Block")
            Dim prr As PromptResult = ActEdt.GetString(prso)
            If prr.Status = PromptStatus.OK Then
                ' The answer is stored before any edit, so it is kept even if the edits that
                ' follow fail.
                RegPutValue("ZalvaVio", RegKey, "DefVal", prr.StringResult)
                Using trx As Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each oid As ObjectId In pfsr.Value.GetObjectIds
                        Dim blockref As BlockReference = oid.GetObject(OpenMode.ForRead)
                        If blockref.AttributeCollection.Count > 0 Then
                            For Each aobj As Object In blockref.AttributeCollection
                                Dim attid As ObjectId = aobj
                                Dim attref As AttributeReference = attid.GetObject(OpenMode.ForWrite)
                                ' A numeric answer becomes the new Z; any other text, such as
                                ' "Block", uses the insert's own Z. For example, "12.5" moves an
                                ' attribute at (3,4,0) to (3,4,12.5).
                                If IsNumeric(prr.StringResult) Then
                                    attref.Position = New Point3d(attref.Position.X, attref.Position.Y, ToDouble(prr.StringResult))
                                Else
                                    attref.Position = New Point3d(attref.Position.X, attref.Position.Y, blockref.Position.Z)
                                End If
                            Next
                        End If
                    Next
                    trx.Commit()
                End Using
            End If
        End If
    End Sub


    ''' <summary>
    ''' Moves attributes away from their blocks by dragging temporary DBText copies, then applies
    ''' the same shift to the real attributes. The mode comes from the registry, and the mode
    ''' keyword only saves the other mode and ends the command, so the user must run it again.
    ''' </summary>
    Public Sub AttrMove()
        SetCommandHelp(ActEdt, "")
        'get mode
        Dim movemod As String
        Dim RegKey As String = "BlkAttMov"
        movemod = RegGetValue("ZalvaVio", RegKey, "MovMod", "Single")
        'mode single
        If movemod = "Single" Then
            Dim pneo As New PromptNestedEntityOptions(vbCrLf & "DS> (Single Mode) Select Attribute:")
            pneo.Keywords.Add("Multiple")
            Dim pner As PromptEntityResult = ActEdt.GetNestedEntity(pneo)
            ' A nested pick can land on any sub-entity, so the object class is checked to make
            ' sure it is an attribute reference.
            If pner.Status = PromptStatus.OK AndAlso pner.ObjectId.ObjectClass.IsDerivedFrom(Teigha.Runtime.RXClass.GetClass(GetType(AttributeReference))) Then
                Using trx As Transaction = ActDbs.TransactionManager.StartTransaction
                    Dim oldtxt As AttributeReference = pner.ObjectId.GetObject(OpenMode.ForWrite)
                    ' The temporary text copies the attribute's layer-type properties, position,
                    ' height, string and style, so the drag shows a look-alike of the attribute.
                    Dim newtxt As New DBText
                    newtxt.SetPropertiesFrom(oldtxt)
                    newtxt.Position = oldtxt.Position
                    newtxt.Height = oldtxt.Height
                    newtxt.TextString = oldtxt.TextString
                    newtxt.TextStyleId = oldtxt.TextStyleId
                    ActSpc.AppendEntity(newtxt)
                    trx.AddNewlyCreatedDBObject(newtxt, True)
                    Dim ss As SelectionSet = SelectionSet.FromObjectIds(ToArray(newtxt.ObjectId))
                    Dim basept As New Point3d
                    ' The drag starts from the picked point; only when it succeeds is the
                    ' attribute moved by the distance between its position and the copy's new
                    ' position.
                    If (DragMove(ActEdt, ss, pner.PickedPoint)) Then
                        Dim shift As Vector3d = oldtxt.Position.GetVectorTo(newtxt.Position)
                        oldtxt.TransformBy(Matrix3d.Displacement(shift))
                    End If
                    ' The copy is erased whether or not the drag succeeded, so no extra text is
                    ' left behind.
                    newtxt.Erase()
                    trx.Commit()
                End Using
            ElseIf pner.Status = PromptStatus.Keyword Then
                RegPutValue("ZalvaVio", RegKey, "MovMod", "Multiple")
                ActEdt.EchoString("DS> Move Mode Set to Multiple, Restart Command", True)
            End If
            'mode multiple
        ElseIf movemod = "Multiple" Then
            Dim tomove As Boolean = False
            Dim maintenoids As New List(Of ObjectId)
            Using trx As Transaction = ActDbs.TransactionManager.StartTransaction
                ' Picks build a list of attribute references with no repeats. Enter ends picking
                ' and keeps the list, Esc clears the list so nothing moves, and the keyword
                ' switches mode and ends.
                Do Until tomove = True
                    Dim pneo As New PromptNestedEntityOptions(vbCrLf & "DS> (Multiple Mode) Select Attribute:")
                    pneo.AllowNone = True
                    pneo.Keywords.Add("Single")
                    Dim pner As PromptEntityResult = ActEdt.GetNestedEntity(pneo)
                    If pner.Status = PromptStatus.OK Then
                        Dim ent As Entity = pner.ObjectId.GetObject(OpenMode.ForRead)
                        If TypeOf ent Is AttributeReference AndAlso Not maintenoids.Contains(pner.ObjectId) Then
                            maintenoids.Add(pner.ObjectId)
                        End If
                    ElseIf pner.Status = PromptStatus.Cancel Then
                        maintenoids.Clear()
                        tomove = True
                    ElseIf pner.Status = PromptStatus.None Then
                        tomove = True
                    ElseIf pner.Status = PromptStatus.Keyword Then
                        RegPutValue("ZalvaVio", RegKey, "MovMod", "Single")
                        ActEdt.EchoString("DS> Move Mode Set to Single, Restart Command", True)
                        tomove = True
                    End If
                Loop
                If maintenoids.Count > 0 Then
                    Dim temptxtents As New List(Of ObjectId)
                    For Each oid As ObjectId In maintenoids
                        Dim oldtxt As AttributeReference = oid.GetObject(OpenMode.ForRead)
                        Dim newtxt As New DBText
                        newtxt.SetPropertiesFrom(oldtxt)
                        newtxt.Position = oldtxt.Position
                        newtxt.Height = oldtxt.Height
                        newtxt.TextString = oldtxt.TextString
                        newtxt.TextStyleId = oldtxt.TextStyleId
                        ActSpc.AppendEntity(newtxt)
                        trx.AddNewlyCreatedDBObject(newtxt, True)
                        temptxtents.Add(newtxt.ObjectId)
                    Next
                    ' All copies move together, so the first copy's position before and after the
                    ' drag gives one vector for every attribute. For example, a move from (10,5)
                    ' to (13,9) gives (3,4).
                    Dim fromhere As Point3d = DirectCast(temptxtents(0).GetObject(OpenMode.ForRead), DBText).Position
                    Dim ss As SelectionSet = SelectionSet.FromObjectIds(temptxtents.ToArray)
                    If (DragMove(ActEdt, ss, fromhere)) Then
                        Dim tohere As Point3d = DirectCast(temptxtents(0).GetObject(OpenMode.ForRead), DBText).Position
                        Dim vect As Vector3d = fromhere.GetVectorTo(tohere)
                        For Each oid As ObjectId In maintenoids
                            Dim att As AttributeReference = oid.GetObject(OpenMode.ForWrite)
                            att.TransformBy(Matrix3d.Displacement(vect))
                        Next
                        ObjectErase(ActDbs, temptxtents)
                        ' The commit happens only after a successful drag; otherwise the
                        ' transaction is disposed uncommitted, which drops the temporary copies
                        ' and leaves the attributes unchanged.
                        trx.Commit()
                    End If
                End If
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Repeatedly lets the user pick one attribute and type its new value. Each pick uses its own
    ''' transaction, and the loop ends on Enter, Esc or a prompt error.
    ''' </summary>
    Public Sub AttrQuick()
        SetCommandHelp(ActEdt, "")
        Dim tocont As Boolean = False
        Do Until tocont = True
            Dim pneo As New PromptNestedEntityOptions(vbCrLf & "DS> Select Attribute:")
            pneo.AllowNone = True
            Dim pner As PromptEntityResult = ActEdt.GetNestedEntity(pneo)
            If pner.Status = PromptStatus.OK Then
                Using trx As Transaction = ActDbs.TransactionManager.StartTransaction
                    Dim ent As Entity = pner.ObjectId.GetObject(OpenMode.ForRead)
                    If TypeOf ent Is AttributeReference Then
                        ' The attribute is opened again for write only after the type check
                        ' passes.
                        Dim att As AttributeReference = pner.ObjectId.GetObject(OpenMode.ForWrite)
                        Dim prso As New PromptStringOptions(vbCrLf & "DS> New Attribute Value:")
                        ' The current value is the default, so pressing Enter keeps it unchanged.
                        prso.DefaultValue = att.TextString
                        prso.AllowSpaces = True
                        Dim prr As PromptResult = ActEdt.GetString(prso)
                        If prr.Status = PromptStatus.OK Then
                            att.TextString = prr.StringResult
                        End If
                    Else
                        ActEdt.EchoString("DS> Selected Object Not AttributeReference", True)
                    End If
                    ' The commit also runs when nothing was changed, such as after a non-attribute
                    ' pick or a cancelled value prompt.
                    trx.Commit()
                End Using
            ElseIf pner.Status = PromptStatus.None OrElse pner.Status = PromptStatus.Cancel OrElse pner.Status = PromptStatus.Error Then
                tocont = True
            End If
        Loop
    End Sub


    ''' <summary>
    ''' Sets every attribute whose tag matches the typed name, on each selected insert, to one typed
    ''' value.
    ''' </summary>
    Public Sub AttrSetCmd()
        SetCommandHelp(ActEdt, "")
        Dim tvs As New List(Of TypedValue)
        tvs.Add(New TypedValue(DxfCode.Start, "INSERT"))
        tvs.Add(New TypedValue(DxfCode.HasSubentities, 1))
        ActEdt.WriteMessage(vbLf & "DS> Select Inserts w/Attributes ...")
        Dim pfsr As PromptSelectionResult = ActEdt.GetSelection(New SelectionFilter(tvs.ToArray))
        If pfsr.Status = PromptStatus.OK Then
            'get attribute to replace
            Dim prso As New PromptStringOptions(vbCrLf & "DS> Find Tag Name")
            ' Spaces are not allowed in this prompt, so a space ends the tag name.
            Dim prr As PromptResult = ActEdt.GetString(prso)
            If prr.Status = PromptStatus.OK Then
                'get new test to replace
                Dim prso1 As New PromptStringOptions(vbCrLf & "DS> Set Text Value")
                ' Spaces are allowed in the value so it can hold several words.
                prso1.AllowSpaces = True
                Dim prr1 As PromptResult = ActEdt.GetString(prso1)
                If prr1.Status = PromptStatus.OK Then
                    Using trx As Transaction = ActDbs.TransactionManager.StartTransaction
                        For Each oid As ObjectId In pfsr.Value.GetObjectIds
                            Dim blockref As BlockReference = oid.GetObject(OpenMode.ForRead)
                            If blockref.AttributeCollection.Count > 0 Then
                                For Each aobj As Object In blockref.AttributeCollection
                                    Dim attid As ObjectId = aobj
                                    Dim attref As AttributeReference = attid.GetObject(OpenMode.ForWrite)
                                    ' Both sides are upper-cased, so "elev" matches the tag
                                    ' "ELEV". Every matching attribute in an insert is set,
                                    ' including repeated tags.
                                    If attref.Tag.ToUpper = prr.StringResult.ToUpper Then
                                        attref.TextString = prr1.StringResult
                                    End If
                                Next
                            End If
                        Next
                        trx.Commit()
                    End Using
                End If
            End If
        End If
    End Sub


End Module
