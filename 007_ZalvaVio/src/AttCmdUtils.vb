' Provides BricsCAD commands that edit block attributes in the active drawing. They can fill an
' attribute from nearby text, set attribute elevations, move attributes by dragging, and change
' values by pick or by tag. Each command prompts through ActEdt and reads and writes ActDbs inside
' a transaction, and it commits only once its edits are complete. The elevation default and the
' move mode persist between runs through RegGetValue and RegPutValue under "ZalvaVio".
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

Imports Teigha.Runtime
Imports Teigha.Colors
Imports Teigha.Geometry
Imports Teigha.DatabaseServices

Imports DotNetSupp

Public Module AttCmdUtils

  ''' <summary>
  ''' Collects all TEXT and MTEXT as candidates, then asks for a radius and a set of inserts. For
  ''' each insert that has the chosen tag, it writes the nearest unused candidate within the radius
  ''' into that attribute. Acqs lets each text be used at most once, so the order of the insert
  ''' selection decides which insert wins a text that lies near several.
  ''' </summary>
  Public Sub AttrAcquire()
    SetCommandHelp(ActEdt, "")
    Dim TVs As New List(Of TypedValue)
    TVs.Add(New TypedValue(DxfCode.Start, "MTEXT,TEXT"))
    Dim SF As New SelectionFilter(TVs.ToArray)
    ' SelectAll searches the whole drawing without picking, so a non-OK status means the drawing
    ' holds no text and the Else message runs.
    Dim PSR As PromptSelectionResult = ActEdt.SelectAll(SF)
    If PSR.Status = PromptStatus.OK Then
      Dim Acqs As New List(Of ObjectId)
      Dim Annos As New List(Of ObjectId)(PSR.Value.GetObjectIds)
      ' When DELOBJ is above zero, the texts that were acquired are erased at the end.
      Dim EraseAcqs As Boolean = Application.GetSystemVariable("DELOBJ") > 0
      If EraseAcqs Then EchoString(ActEdt, "DS> NOTICE: Acquired Annotation Will Be Deleted !!!", True)
      Dim PDO As New PromptDistanceOptions(vbCrLf & "DS> Search Radius:")
      ' The radius defaults to the current TEXTSIZE.
      PDO.DefaultValue = CDbl(Application.GetSystemVariable("TEXTSIZE"))
      Dim PDR As PromptDoubleResult = ActEdt.GetDistance(PDO)
      If PDR.Status = PromptStatus.OK Then
        Dim TVs2 As New List(Of TypedValue)
        TVs2.Add(New TypedValue(DxfCode.Start, "INSERT"))
        ' HasSubentities equal to 1 limits the selection to inserts that carry attributes.
        TVs2.Add(New TypedValue(DxfCode.HasSubentities, 1))
        ActEdt.WriteMessage(vbLf & "DS> Select Inserts ...")
        Dim SF2 As New SelectionFilter(TVs2.ToArray)
        Dim PSR2 As PromptSelectionResult = ActEdt.GetSelection(SF2)
        If PSR2.Status = PromptStatus.OK Then
          Dim TagList As New List(Of String)
          Dim IDs2 As New List(Of ObjectId)(PSR2.Value.GetObjectIds)
          ' The first pass only gathers tag names across all selected inserts, so the user can
          ' choose one.
          Using T As Transaction = ActDbs.TransactionManager.StartTransaction
            For Each ID2 In IDs2
              Dim AttDict As Dictionary(Of String, String) = GetAttributes(ID2.GetObject(OpenMode.ForRead))
              For Each KV As KeyValuePair(Of String, String) In AttDict
                GenStrings.CheckAdd(TagList, KV.Key)
              Next
            Next
            T.Commit()
          End Using
          Dim Res As String = ""
          ' With exactly one tag there is no prompt; otherwise the user picks a tag from the list.
          If TagList.Count = 1 Then Res = TagList(0) Else Res = AppSupport.SelectItem("Select Atttribute Tag", GenStrings.ToDictionary(TagList, ""), False)
          If GenStrings.IsValid(Res) Then
            Using T As Transaction = ActDbs.TransactionManager.StartTransaction
              For Each ID2 In IDs2
                Dim BR As BlockReference = ID2.GetObject(OpenMode.ForRead)
                Dim AttDict As Dictionary(Of String, String) = GetAttributes(BR)
                If AttDict.ContainsKey(Res) Then
                  Dim SAnnoID As ObjectId = ObjectId.Null
                  ' SDist starts at MaxValue so the first candidate inside the radius is taken. A
                  ' later candidate replaces it only when strictly closer, so on a tie the earlier
                  ' text is kept.
                  Dim SDist As Double = Double.MaxValue
                  Dim SAcqText As String = ""
                  For Each AnnoID In Annos
                    If Not Acqs.Contains(AnnoID) Then
                      Dim AnnoEnt As Entity = AnnoID.GetObject(OpenMode.ForRead)
                      Dim Pt As New Point3d
                      Dim AnnoStr As String = ""
                      If TypeOf AnnoEnt Is DBText Then
                        Dim AnnoText As DBText = AnnoEnt
                        Pt = AnnoText.Position
                        AnnoStr = AnnoText.TextString
                      ElseIf TypeOf AnnoEnt Is MText Then
                        Dim AnnoText As MText = AnnoEnt
                        Pt = AnnoText.Location
                        ' MText.Text returns the contents without formatting codes, unlike
                        ' Contents.
                        AnnoStr = AnnoText.Text
                      End If
                      ' Example: with a radius of 2.5 and unused texts at distances 1.0, 2.0 and
                      ' 3.0 from the insertion point, the 1.0 text is chosen and the 3.0 text is
                      ' never considered.
                      Dim MDist As Double = SupExtPoint3d.DistanceTo(BR.Position, Pt, False)
                      If MDist <= PDR.Value AndAlso MDist < SDist Then
                        SAnnoID = AnnoID
                        SDist = MDist
                        SAcqText = AnnoStr
                      End If
                    End If
                  Next
                  ' SAnnoID stays Null when nothing lies within the radius, and then the insert is
                  ' left unchanged.
                  If SAnnoID.IsValid Then
                    ' Only the chosen tag's value is replaced, and the whole dictionary, including
                    ' the other tags' current values, is written back.
                    AttDict(Res) = SAcqText
                    SupExtBlockRef.SetAttributes(BR, AttDict)
                    Acqs.Add(SAnnoID)
                  End If
                End If
              Next
              ' Erasing inside the same transaction ties the deletions to the attribute edits, so
              ' neither takes effect unless Commit runs.
              If EraseAcqs Then ObjectErase(ActDbs, Acqs)
              T.Commit()
            End Using
          End If
        End If
      End If
    Else
      EchoString(ActEdt, "DS> Current Drawing Contains No Text/Mtext !!!", True)
    End If
  End Sub


  ''' <summary>
  ''' Sets the Z of every attribute in the selected inserts and keeps each attribute's X and Y. The
  ''' Z comes from a typed number, or from the insert's own Z when the input is not numeric.
  ''' </summary>
  Public Sub AttrElevate()
    SetCommandHelp(ActEdt, "")
    Dim RVT As String = "AttSetElv"
    Dim TVs As New List(Of TypedValue)
    TVs.Add(New TypedValue(DxfCode.Start, "INSERT"))
    TVs.Add(New TypedValue(DxfCode.HasSubentities, 1))
    ActEdt.WriteMessage(vbLf & "DS> Select Inserts w/Attributes ...")
    Dim SF As New SelectionFilter(TVs.ToArray)
    Dim PSR As PromptSelectionResult = ActEdt.GetSelection(SF)
    If PSR.Status = PromptStatus.OK Then
      Dim PSO As New PromptStringOptions(vbCrLf + "DS> New Elevation (Enter Block for Insert Elev):")
      PSO.DefaultValue = CStr(RegGetValue("ZalvaVio", RVT, "DefVal", "Block"))
      Dim PSR2 As PromptResult = ActEdt.GetString(PSO)
      If PSR2.Status = PromptStatus.OK Then
        ' The answer is stored before editing so it becomes the next default, even text such as
        ' "Block".
        RegPutValue("ZalvaVio", RVT, "DefVal", PSR2.StringResult)
        Using T As Transaction = ActDbs.TransactionManager.StartTransaction
          For Each ID As ObjectId In PSR.Value.GetObjectIds
            Dim BR As BlockReference = ID.GetObject(OpenMode.ForRead)
            If BR.AttributeCollection.Count > 0 Then
              For Each AttRefID As ObjectId In BR.AttributeCollection
                Dim AttRef As AttributeReference = AttRefID.GetObject(OpenMode.ForWrite)
                ' Example: "12.5" puts every attribute at Z = 12.5, while "Block" or any
                ' non-numeric word copies BR.Position.Z.
                If IsNumeric(PSR2.StringResult) Then
                  AttRef.Position = New Point3d(AttRef.Position.X, AttRef.Position.Y, ToDouble(PSR2.StringResult))
                Else
                  AttRef.Position = New Point3d(AttRef.Position.X, AttRef.Position.Y, BR.Position.Z)
                End If
              Next
            End If
          Next
          T.Commit()
        End Using
      End If
    End If
  End Sub


  ''' <summary>
  ''' Works in Single or Multiple mode, as stored in the registry. The keyword stores the other mode
  ''' and ends the command, so the new mode applies only on the next run.
  ''' </summary>
  Public Sub AttrMove()
    SetCommandHelp(ActEdt, "")
    Dim RVT As String = "BlkAttMov"
    Dim MovMode As String = CStr(RegGetValue("ZalvaVio", RVT, "MovMod", "Single"))
    If MovMode = "Single" Then
      Dim PNEO As New PromptNestedEntityOptions(vbCrLf & "DS> (Single Mode) Select Attribute:")
      PNEO.Keywords.Add("Multiple")
      Dim PER As PromptEntityResult = ActEdt.GetNestedEntity(PNEO)
      If PER.Status = PromptStatus.OK Then
        Using T As Transaction = ActDbs.TransactionManager.StartTransaction
          Dim AttID As ObjectId = PER.ObjectId
          ' When the pick is not an attribute, the Sub exits without Commit, and disposing the
          ' transaction discards the work.
          Dim AttRef As AttributeReference = TryCast(AttID.GetObject(OpenMode.ForWrite), AttributeReference)
          If AttRef Is Nothing Then Exit Sub
          ' A temporary DBText copies the attribute's properties, position, height, text and
          ' style, and it is this text that the user drags.
          Dim AttText As New DBText
          AttText.SetPropertiesFrom(AttRef)
          AttText.Position = AttRef.Position
          AttText.Height = AttRef.Height
          AttText.TextString = AttRef.TextString
          AttText.TextStyleId = AttRef.TextStyleId
          ActSpc.AppendEntity(AttText)
          T.AddNewlyCreatedDBObject(AttText, True)
          Dim SS As SelectionSet = SelectionSet.FromObjectIds(SupExtObjectId.ToArray(AttText.ObjectId))
          ' When the drag is accepted, the vector from the attribute to the text's new position is
          ' applied to the attribute. Example: an attribute at (10,5) with the text dropped at
          ' (13,9) moves by (3,4).
          If DragMove(ActEdt, SS, PER.PickedPoint) Then
            Dim Displace As Vector3d = AttRef.Position.GetVectorTo(AttText.Position)
            AttRef.TransformBy(Matrix3d.Displacement(Displace))
          End If
          ' The temporary text is erased whether or not the drag succeeded, and Commit keeps only
          ' the attribute's move.
          AttText.Erase()
          T.Commit()
        End Using
      ElseIf PER.Status = PromptStatus.Keyword Then
        RegPutValue("ZalvaVio", RVT, "MovMod", "Multiple")
        EchoString(ActEdt, "DS> Move Mode Set to Multiple, Restart Command", True)
        Exit Sub
      End If
    ElseIf MovMode = "Multiple" Then
      Dim Done As Boolean = False
      Dim AttRefs As New List(Of ObjectId)
      Using T As Transaction = ActDbs.TransactionManager.StartTransaction
        Do While Not Done
          Dim PNEO As New PromptNestedEntityOptions(vbCrLf & "DS> (Multiple Mode) Select Attribute:")
          PNEO.AllowNone = True
          PNEO.Keywords.Add("Single")
          Dim PER As PromptEntityResult = ActEdt.GetNestedEntity(PNEO)
          If PER.Status = PromptStatus.OK Then
            Dim AttID As ObjectId = PER.ObjectId
            Dim Ent As Entity = AttID.GetObject(OpenMode.ForRead)
            ' Picks that are not attributes, and attributes already in the list, are ignored
            ' without a message.
            If TypeOf Ent Is AttributeReference AndAlso Not AttRefs.Contains(PER.ObjectId) Then
              AttRefs.Add(PER.ObjectId)
            End If
          ElseIf PER.Status = PromptStatus.Cancel Then
            ' Cancel empties the list so nothing moves, while Enter (None) ends picking and keeps
            ' the list.
            AttRefs.Clear()
            Done = True
          ElseIf PER.Status = PromptStatus.None Then
            Done = True
          ElseIf PER.Status = PromptStatus.Keyword Then
            RegPutValue("ZalvaVio", RVT, "MovMod", "Single")
            AttRefs.Clear()
            EchoString(ActEdt, "DS> Move Mode Set to Single, Restart Command", True)
            Done = True
          End If
        Loop
        If AttRefs.Count > 0 Then
          Dim CopyAttIDs As New List(Of ObjectId)
          For Each AttRefID As ObjectId In AttRefs
            Dim AttRef As AttributeReference = AttRefID.GetObject(OpenMode.ForRead)
            Dim AttText As New DBText
            AttText.SetPropertiesFrom(AttRef)
            AttText.Position = AttRef.Position
            AttText.Height = AttRef.Height
            AttText.TextString = AttRef.TextString
            AttText.TextStyleId = AttRef.TextStyleId
            ActSpc.AppendEntity(AttText)
            T.AddNewlyCreatedDBObject(AttText, True)
            CopyAttIDs.Add(AttText.ObjectId)
          Next
          ' The first copy's position is the drag base point and is read again after the drag.
          ' Because all copies move together, this single vector applies to every attribute.
          Dim AttID As ObjectId = CopyAttIDs(0)
          Dim AttPt1 As Point3d = CType(AttID.GetObject(OpenMode.ForRead), DBText).Position
          Dim SS As SelectionSet = SelectionSet.FromObjectIds(CopyAttIDs.ToArray)
          ' When the drag fails, Commit is never reached, so the temporary texts disappear when
          ' the transaction is disposed.
          If DragMove(ActEdt, SS, AttPt1) Then
            AttID = CopyAttIDs(0)
            Dim AttPt2 As Point3d = CType(AttID.GetObject(OpenMode.ForRead), DBText).Position
            Dim Displace As Vector3d = AttPt1.GetVectorTo(AttPt2)
            For Each AttRefID As ObjectId In AttRefs
              Dim AttRef As AttributeReference = AttRefID.GetObject(OpenMode.ForWrite)
              AttRef.TransformBy(Matrix3d.Displacement(Displace))
            Next
            ' The copies are erased before Commit so only the attribute moves remain.
            ObjectErase(ActDbs, CopyAttIDs)
            T.Commit()
          End If
        End If
      End Using
    End If
  End Sub


  ''' <summary>
  ''' Lets the user repeatedly pick an attribute and type its new value. Each pick runs in its own
  ''' committed transaction, so earlier edits survive a later cancel.
  ''' </summary>
  Public Sub AttrQuick()
    SetCommandHelp(ActEdt, "")
    Dim Done As Boolean = False
    ' Repeats until the user presses Enter on an empty pick or cancels.
    Do While Not Done
      Dim PNEO As New PromptNestedEntityOptions(vbCrLf & "DS> Select Attribute:")
      PNEO.AllowNone = True
      Dim PER As PromptEntityResult = ActEdt.GetNestedEntity(PNEO)
      If PER.Status = PromptStatus.OK Then
        Using T As Transaction = ActDbs.TransactionManager.StartTransaction
          ' The type is checked with a read open first, and the object is opened for write only
          ' when it is an attribute.
          If TypeOf PER.ObjectId.GetObject(OpenMode.ForRead) Is AttributeReference Then
            Dim AttRef As AttributeReference = PER.ObjectId.GetObject(OpenMode.ForWrite)
            Dim PSO As New PromptStringOptions(vbCrLf + "DS> New Attribute Value:")
            ' The current value is the default, so pressing Enter writes back the same text.
            PSO.DefaultValue = AttRef.TextString
            PSO.AllowSpaces = True
            Dim PSR As PromptResult = ActEdt.GetString(PSO)
            If PSR.Status = PromptStatus.OK Then AttRef.TextString = PSR.StringResult
          Else
            EchoString(ActEdt, "DS> Selected Object Not AttributeReference", True)
          End If
          T.Commit()
        End Using
      ElseIf PER.Status = PromptStatus.None OrElse PER.Status = PromptStatus.Cancel OrElse PER.Status = PromptStatus.Error Then
        Done = True
      End If
    Loop
  End Sub


  ''' <summary>
  ''' Sets the value of every attribute whose tag matches a typed name across the selected inserts,
  ''' with the tag compared case-insensitively.
  ''' </summary>
  Public Sub AttrSetCmd()
    Call SetCommandHelp(ActEdt, "")
    Dim TVs As New List(Of TypedValue)
    TVs.Add(New TypedValue(DxfCode.Start, "INSERT"))
    TVs.Add(New TypedValue(DxfCode.HasSubentities, 1))
    ActEdt.WriteMessage(vbLf & "DS> Select Inserts w/Attributes ...")
    Dim SF As New SelectionFilter(TVs.ToArray)
    Dim PSR As PromptSelectionResult = ActEdt.GetSelection(SF)
    If PSR.Status = PromptStatus.OK Then
      ' This prompt does not allow spaces, so a space ends the tag input; the value prompt below
      ' accepts spaces.
      Dim PSO1 As New PromptStringOptions(vbCrLf + "DS> Find Tag Name")
      Dim PSR1 As PromptResult = ActEdt.GetString(PSO1)
      If PSR1.Status = PromptStatus.OK Then
        Dim PSO2 As New PromptStringOptions(vbCrLf + "DS> Set Text Value")
        PSO2.AllowSpaces = True
        Dim PSR2 As PromptResult = ActEdt.GetString(PSO2)
        If PSR2.Status = PromptStatus.OK Then
          Using T As Transaction = ActDbs.TransactionManager.StartTransaction
            For Each ID As ObjectId In PSR.Value.GetObjectIds
              Dim BR As BlockReference = ID.GetObject(OpenMode.ForRead)
              If BR.AttributeCollection.Count > 0 Then
                For Each AttRefID As ObjectId In BR.AttributeCollection
                  Dim AttRef As AttributeReference = AttRefID.GetObject(OpenMode.ForWrite)
                  ' Both sides are upper-cased, so "elev" matches the tag ELEV. Non-matching
                  ' attributes are opened for write but left unchanged.
                  If AttRef.Tag.ToUpper = PSR1.StringResult.ToUpper Then
                    AttRef.TextString = PSR2.StringResult
                  End If
                Next
              End If
            Next
            T.Commit()
          End Using
        End If
      End If
    End If
  End Sub

End Module
