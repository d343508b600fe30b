' Provides attribute-editing commands for block inserts, built against AutoCAD or nanoCAD
' depending on the nanoCAD compile constant, which switches the imported namespace aliases. Each
' public procedure is a complete command: it prompts the user through the active editor, opens a
' transaction on the active database, edits AttributeReference objects and commits. The procedures
' share no in-memory state and can run in any order. The only thing carried between runs is a pair
' of registry values under "ZalvaVio": the last elevation answer and the single/multiple move
' mode, which are read as prompt defaults and written back after use.
#If nanoCAD = 0 Then
Imports AcDbLayout = Autodesk.AutoCAD.DatabaseServices.Layout

Imports aColor = Autodesk.AutoCAD.Colors.Color
Imports ADB = Autodesk.AutoCAD.DatabaseServices
Imports ADBX = Autodesk.AutoCAD.DatabaseServices.DxfCode
Imports ACG = Autodesk.AutoCAD.Geometry
Imports ACE = Autodesk.AutoCAD.EditorInput
Imports ACDS = Autodesk.AutoCAD.ApplicationServices
Imports ACAI = Autodesk.AutoCAD.ApplicationServices.Application
Imports ACGI = Autodesk.AutoCAD.GraphicsInterface
Imports System.Collections.Generic
Imports System.Text

Imports DotNetSupp

#Else

Imports nEp = nCadEditorProxy
Imports aColor = ncolor.Color
Imports ADB = ndb
Imports ADBX = ndbColorCode
Imports ACDS = nApDocProxy
Imports ACAI = nApplication
Imports ACGI = nGsiProxy

Imports System.Collections.Generic

#End If

''' <summary>
''' The module has no fields, so every command starts from scratch apart from the registry values it
''' reads.
''' </summary>
Public Module AttCmdUtils

    ' ###################################################################################################################
    ' ###################################################################################################################
    ' ###################################################################################################################
    ' Find & Set Attributes from TEXT/MTEXT
    Public Sub AttrAcquire()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "")
        ' Select TEXT/MTEXT
        Dim tpdPdt As New List(Of ADB.TypedValue)()
        ' DxfCode.Start is the entity-type code, and the comma list matches either type. SelectAll
        ' scans the whole drawing without prompting, so every text in the drawing is a candidate,
        ' not just a picked set.
        tpdPdt.Add(New ADB.TypedValue(ADB.DxfCode.Start, "MTEXT,TEXT"))
        Dim sspPdt As New ACE.SelectionFilter(tpdPdt.ToArray())
        Dim narRsl As ACE.PromptSelectionResult = SupExtEditor.ActEdt.SelectAll(sspPdt)

        ' Any non-OK status, including an empty result, falls through to the "no Text/Mtext"
        ' message at the bottom.
        If narRsl.Status = ACE.PromptStatus.OK Then
            Dim fobAli As List(Of ADB.ObjectId)
            ' fobCur records texts already written into an attribute, so no text is used twice. At
            ' the end it is also the list of texts to erase.
            Dim fobCur As New List(Of ADB.ObjectId)()
            fobAli = New List(Of ADB.ObjectId)(narRsl.Value.GetObjectIds)
            ' The DELOBJ system variable decides whether consumed texts are erased, and the
            ' warning is shown before any further prompt.
            Dim blnDlp As Boolean = ACAI.GetSystemVariable("DELOBJ") > 0
            If blnDlp Then SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> NOTICE: Acquired Annotation Will Be Deleted !!!", True)
            ' Get Radius
            Dim dnpGvs As New ACE.PromptDistanceOptions(vbCrLf & "DS> Search Radius:")
            ' The default search radius is the current TEXTSIZE, so pressing Enter searches within
            ' one text height of each insert.
            dnpGvs.DefaultValue = ACAI.GetSystemVariable("TEXTSIZE")
            Dim vdrVds As ACE.PromptDoubleResult = SupExtEditor.ActEdt().GetDistance(dnpGvs)

            If vdrVds.Status = ACE.PromptStatus.OK Then
                ' Select Inserts w/Attributes
                Dim tpeTge As New List(Of ADB.TypedValue)()
                tpeTge.Add(New ADB.TypedValue(ADB.DxfCode.Start, "INSERT"))
                ' HasSubentities with value 1 limits the selection to inserts that carry
                ' attributes.
                tpeTge.Add(New ADB.TypedValue(ADB.DxfCode.HasSubentities, 1))
                SupExtEditor.ActEdt().WriteMessage(vbLf & "DS> Select Inserts ...")
                Dim sspSle As New ACE.SelectionFilter(tpeTge.ToArray())
                Dim nslSel As ACE.PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(sspSle)

                If nslSel.Status = ACE.PromptStatus.OK Then
                    ' Create List
                    Dim lstAtm As New List(Of String)()
                    ' The same picked ids feed both transactions below: the first only collects
                    ' tag names, the second writes values.
                    Dim fobLin As New List(Of ADB.ObjectId)(nslSel.Value.GetObjectIds)
                    ' This read-only pass builds the tag list offered to the user. It commits
                    ' without changing anything.
                    Using trnAID As ADB.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        For Each ObjectId As ADB.ObjectId In fobLin
                            Dim BlkRef As ADB.BlockReference = ObjectId.GetObject(ADB.OpenMode.ForRead)
                            Dim dicAtt As Dictionary(Of String, String) = SupExtBlockRef.GetAttributes(BlkRef)
                            For Each KVP As KeyValuePair(Of String, String) In dicAtt
                                GenStrings.CheckAdd(lstAtm, KVP.Key)
                            Next
                        Next
                        trnAID.Commit()
                    End Using
                    ' select Attribute
                    Dim strAtn As String = ""
                    ' With exactly one tag the choice is automatic; with zero or several tags the
                    ' user picks from a list. IsValid below stops the command when no usable tag
                    ' comes back.
                    If lstAtm.Count = 1 Then
                        strAtn = lstAtm(0)
                    Else
                        strAtn = AppSupport.SelectItem("Select Atttribute Tag", GenStrings.ToDictionary(lstAtm, ""), False)
                    End If

                    If GenStrings.IsValid(strAtn) Then
                        ' Find Closest Annotation, Set Attribute
                        Using trnAIS As ADB.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                            For Each ObjectID As ADB.ObjectId In fobLin
                                Dim BlkRef As ADB.BlockReference = ObjectID.GetObject(ADB.OpenMode.ForRead)
                                Dim dicAtt As Dictionary(Of String, String) = SupExtBlockRef.GetAttributes(BlkRef)
                                ' Inserts without the chosen tag are skipped and claim no text.
                                If dicAtt.ContainsKey(strAtn) Then
                                    ' Find Annotation
                                    Dim fobCfn As ADB.ObjectId = ADB.ObjectId.Null
                                    ' Nearest-text search: dblDst starts at MaxValue so the first
                                    ' text inside the radius is taken, and later closer ones
                                    ' replace it. With radius 2.5 and texts at 3.0, 1.8 and 0.9,
                                    ' the one at 3.0 is ignored and 0.9 wins.
                                    Dim dblDst As Double = Double.MaxValue
                                    Dim strNat As String = ""
                                    For Each fobAln As ADB.ObjectId In fobAli
                                        ' Inserts are handled in selection order and a taken text
                                        ' is removed from later searches. An earlier insert
                                        ' therefore gets first choice, even if the text lies
                                        ' closer to a later insert.
                                        If Not fobCur.Contains(fobAln) Then
                                            Dim entAln As ADB.Entity = fobAln.GetObject(ADB.OpenMode.ForRead)
                                            Dim PntAlc As New ACG.Point3d
                                            Dim strAln As String = ""
                                            ' A DBText is located by its Position and an MText by
                                            ' its Location. MText.Text gives the string without
                                            ' formatting codes.
                                            If TypeOf entAln Is ADB.DBText Then
                                                Dim fbt As ADB.DBText = entAln
                                                PntAlc = fbt.Position
                                                strAln = fbt.TextString
                                            ElseIf TypeOf entAln Is ADB.MText Then
                                                Dim fmt As ADB.MText = entAln
                                                PntAlc = fmt.Location
                                                strAln = fmt.Text
                                            End If
                                            ' Distance is measured from the block's insertion
                                            ' point, not from the attribute's own location.
                                            Dim dblApb As Double = SupExtPoint3d.DistanceTo(BlkRef.Position, PntAlc, False)
                                            ' The radius test is inclusive (<=), while the
                                            ' closeness test is strict (<), so on an exact tie the
                                            ' text met first in the list keeps the slot.
                                            If dblApb <= vdrVds.Value AndAlso dblApb < dblDst Then
                                                fobCfn = fobAln
                                                dblDst = dblApb
                                                strNat = strAln
                                            End If
                                        End If
                                    Next
                                    ' fobCfn stays Null when no free text lies within the radius,
                                    ' and that insert's attribute is left unchanged.
                                    If fobCfn.IsValid Then
                                        ' Only the chosen tag's entry changes, but the whole
                                        ' dictionary is passed back to SetAttributes.
                                        dicAtt(strAtn) = strNat
                                        SupExtBlockRef.SetAttributes(BlkRef, dicAtt)
                                        fobCur.Add(fobCfn)
                                    End If
                                End If
                            Next
                            ' Erasure runs before the commit, and only when DELOBJ was positive.
                            If blnDlp Then SupExtDatabase.ObjectErase(SupExtDatabase.ActDbs(), fobCur)
                            trnAIS.Commit()
                        End Using
                    End If
                End If
            End If

        Else
            SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Current Drawing Contains No Text/Mtext !!!", True)

        End If
    End Sub
    ' ###################################################################################################################
    ' ###################################################################################################################
    ' ###################################################################################################################
    ' Elevate Attributes
    Public Sub AttrElevate()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "")
        ' Registry key that remembers the last elevation answer as the next default.
        Dim rKey As String = "AttSetElv"
        ' Select Inserts w/Attributes
        Dim tpcCbc As New List(Of ADB.TypedValue)()
        tpcCbc.Add(New ADB.TypedValue(ADB.DxfCode.Start, "INSERT"))
        tpcCbc.Add(New ADB.TypedValue(ADB.DxfCode.HasSubentities, 1))
        SupExtEditor.ActEdt().WriteMessage(vbLf & "DS> Select Inserts w/Attributes ...")
        Dim sspSbi As New ACE.SelectionFilter(tpcCbc.ToArray())
        Dim nslSel As ACE.PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(sspSbi)

        If nslSel.Status = ACE.PromptStatus.OK Then
            ' New Elevation (Block for Insert Elev)
            Dim pspNvl As New ACE.PromptStringOptions(vbCrLf & "DS> New Elevation (Enter Block for Insert Elev):")
            ' On first use the default is the word "Block", meaning each attribute takes its
            ' insert's own elevation.
            pspNvl.DefaultValue = GenRegistry.RegGetValue("ZalvaVio", rKey, "DefVal", "Block")
            Dim prsRes As ACE.PromptResult = SupExtEditor.ActEdt.GetString(pspNvl)

            If prsRes.Status = ACE.PromptStatus.OK Then
                ' The answer is stored before any attribute is changed, so it becomes the default
                ' even for a word that is not a number.
                GenRegistry.RegPutValue("ZalvaVio", rKey, "DefVal", prsRes.StringResult)
                ' Get/Set Attribute
                Using trnSAE As ADB.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    For Each fobIid As ADB.ObjectId In nslSel.Value.GetObjectIds
                        Dim fbrSar As ADB.BlockReference = fobIid.GetObject(ADB.OpenMode.ForRead)
                        ' Inserts with an empty attribute collection are skipped. The block
                        ' reference itself is only read; each attribute is opened for write.
                        If fbrSar.AttributeCollection.Count > 0 Then
                            For Each fobAin As ADB.ObjectId In fbrSar.AttributeCollection
                                Dim fatSat As ADB.AttributeReference = fobAin.GetObject(ADB.OpenMode.ForWrite)
                                ' A numeric answer sets Z directly; any other word uses the
                                ' insert's Z. For an insert at Z=10, "3.5" puts its attributes at
                                ' Z=3.5 and "Block" puts them at Z=10. X and Y are kept in both
                                ' cases.
                                If IsNumeric(prsRes.StringResult) Then
                                    fatSat.Position = New ACG.Point3d(fatSat.Position.X, fatSat.Position.Y, GenStrings.ToDouble(prsRes.StringResult))
                                Else ' Use Insert Elevation
                                    fatSat.Position = New ACG.Point3d(fatSat.Position.X, fatSat.Position.Y, fbrSar.Position.Z)
                                End If
                            Next
                        End If
                    Next
                    trnSAE.Commit()
                End Using
            End If

        End If
    End Sub

    ' ###################################################################################################################
    ' ###################################################################################################################
    ' ###################################################################################################################
    ' Move Attribute to New Location
    Public Sub AttrMove()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "")
        Dim rpkMod As String
        Dim rkeAmm As String = "BlkAttMov"
        ' Stored mode, defaulting to "Single". A stored value other than "Single" or "Multiple"
        ' matches neither branch, and the command does nothing.
        rpkMod = GenRegistry.RegGetValue("ZalvaVio", rkeAmm, "MovMod", "Single")
        ' ------------------------------   Single Attribute   ------------------------------
        Dim pnoOne As ACE.PromptNestedEntityOptions
        Dim perSat As ACE.PromptEntityResult
        Dim fatAref As ADB.AttributeReference
        Dim vrtAtp As ACG.Point3d
        Dim slcAts As ACE.SelectionSet
        Dim dbtDct As ADB.DBText
        Dim vrtMov As ACG.Vector3d
        If rpkMod = "Single" Then
            pnoOne = New ACE.PromptNestedEntityOptions(vbCrLf & "DS> (Single Mode) Select Attribute:")
            ' Typing the keyword only stores the other mode and ends the command; the user has to
            ' run it again.
            pnoOne.Keywords.Add("Multiple")
            ' GetNestedEntity lets the user pick an attribute inside an insert rather than the
            ' insert itself.
            perSat = SupExtEditor.ActEdt.GetNestedEntity(pnoOne)

            If perSat.Status = ACE.PromptStatus.OK Then
                Using trnMov As ADB.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    ' If the pick is not an attribute, Exit Sub leaves the Using block without a
                    ' commit, so the transaction is disposed and nothing changes.
                    fatAref = TryCast(perSat.ObjectId.GetObject(ADB.OpenMode.ForWrite), ADB.AttributeReference)
                    If fatAref Is Nothing Then Exit Sub
                    ' A temporary DBText copying the attribute's look, position and text serves as
                    ' the drag image. It is added to the current space so it has an ObjectId for
                    ' the selection set DragMove takes.
                    dbtDct = New ADB.DBText()
                    dbtDct.SetPropertiesFrom(fatAref)
                    dbtDct.Position = fatAref.Position
                    dbtDct.Height = fatAref.Height
                    dbtDct.TextString = fatAref.TextString
                    dbtDct.TextStyleId = fatAref.TextStyleId
                    SupExtEditor.ActSpc.AppendEntity(dbtDct)
                    trnMov.AddNewlyCreatedDBObject(dbtDct, True)
                    slcAts = ACE.SelectionSet.FromObjectIds(SupExtObjectId.ToArray(dbtDct.ObjectId))
                    vrtAtp = New ACG.Point3d()
                    ' DragMove returns True when the drag is accepted. The offset is then read
                    ' from how far the proxy moved: attribute at (5,5), proxy dropped at (8,9)
                    ' gives a (3,4) displacement applied to the attribute.
                    If SupExtEditor.DragMove(SupExtEditor.ActEdt, slcAts, perSat.PickedPoint) Then
                        vrtMov = fatAref.Position.GetVectorTo(dbtDct.Position)
                        fatAref.TransformBy(ACG.Matrix3d.Displacement(vrtMov))
                    End If
                    ' The proxy is erased whether or not the drag was accepted, so only the
                    ' attribute's move survives the commit.
                    dbtDct.Erase()
                    trnMov.Commit()
                End Using
            ElseIf perSat.Status = ACE.PromptStatus.Keyword Then
                GenRegistry.RegPutValue("ZalvaVio", rkeAmm, "MovMod", "Multiple")
                Call SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Move Mode Set to Multiple, Restart Command", True)
            End If
            '  ------------------------------   MultipleAttributes   ------------------------------
        ElseIf rpkMod = "Multiple" Then
            Dim lbrEnd As Boolean = False
            ' Picks are collected until Enter, Esc or the keyword. Non-attributes and repeat picks
            ' of the same attribute are ignored.
            Dim lstAtt As New List(Of ADB.ObjectId)()
            Using trnAms As ADB.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                Do While lbrEnd = False
                    Dim pnoMul As New ACE.PromptNestedEntityOptions(vbCrLf & "DS> (Multiple Mode) Select Attribute:")
                    ' AllowNone makes Enter return None, which ends picking but keeps the list.
                    pnoMul.AllowNone = True
                    pnoMul.Keywords.Add("Single")
                    Dim perAms As ACE.PromptEntityResult = SupExtEditor.ActEdt.GetNestedEntity(pnoMul)

                    If perAms.Status = ACE.PromptStatus.OK Then
                        Dim entAtt As ADB.Entity = perAms.ObjectId.GetObject(ADB.OpenMode.ForRead)

                        If TypeOf entAtt Is ADB.AttributeReference AndAlso Not lstAtt.Contains(perAms.ObjectId) Then
                            lstAtt.Add(perAms.ObjectId)
                        End If
                    ElseIf perAms.Status = ACE.PromptStatus.Cancel Then
                        ' Esc discards all picks, so nothing moves.
                        lstAtt.Clear()
                        lbrEnd = True
                    ElseIf perAms.Status = ACE.PromptStatus.None Then
                        lbrEnd = True
                    ElseIf perAms.Status = ACE.PromptStatus.Keyword Then
                        ' Switching mode here keeps the list, so attributes picked before the
                        ' keyword are still offered for the drag below.
                        GenRegistry.RegPutValue("ZalvaVio", rkeAmm, "MovMod", "Single")
                        Call SupExtEditor.EchoString(SupExtEditor.ActEdt(), "DS> Move Mode Set to Single, Restart Command", True)
                        lbrEnd = True
                    End If

                Loop

                If lstAtt.Count > 0 Then
                    ' One DBText proxy is made per picked attribute, and all proxies are dragged
                    ' together as one selection set.
                    Dim lstDbt As New List(Of ADB.ObjectId)()
                    For Each fobAtt As ADB.ObjectId In lstAtt
                        Dim fatAvm As ADB.AttributeReference = fobAtt.GetObject(ADB.OpenMode.ForRead)
                        Dim dbtAvm As New ADB.DBText()
                        dbtAvm.SetPropertiesFrom(fatAvm)
                        dbtAvm.Position = fatAvm.Position
                        dbtAvm.Height = fatAvm.Height
                        dbtAvm.TextString = fatAvm.TextString
                        dbtAvm.TextStyleId = fatAvm.TextStyleId
                        SupExtEditor.ActSpc.AppendEntity(dbtAvm)
                        trnAms.AddNewlyCreatedDBObject(dbtAvm, True)
                        lstDbt.Add(dbtAvm.ObjectId)
                    Next
                    ' The first proxy's position is the drag base point. Its position after the
                    ' drag gives the single vector applied to every picked attribute.
                    Dim pntAms As ACG.Point3d = CType(lstDbt(0).GetObject(ADB.OpenMode.ForRead), ADB.DBText).Position
                    Dim slcTxt As ACE.SelectionSet = ACE.SelectionSet.FromObjectIds(lstDbt.ToArray)
                    If SupExtEditor.DragMove(SupExtEditor.ActEdt, slcTxt, pntAms) = True Then
                        Dim spnZer As ACG.Point3d = CType(lstDbt(0).GetObject(ADB.OpenMode.ForRead), ADB.DBText).Position
                        Dim vecDph As ACG.Vector3d = pntAms.GetVectorTo(spnZer)
                        For Each fobAtt As ADB.ObjectId In lstAtt
                            Dim fatVul As ADB.AttributeReference = fobAtt.GetObject(ADB.OpenMode.ForWrite)
                            fatVul.TransformBy(ACG.Matrix3d.Displacement(vecDph))
                        Next
                        ' Proxies are erased and the commit happens only when the drag is
                        ' accepted. Otherwise the transaction is disposed uncommitted, which also
                        ' discards the proxies.
                        SupExtDatabase.ObjectErase(SupExtDatabase.ActDbs, lstDbt)
                        trnAms.Commit()
                    End If
                End If

            End Using
        End If
    End Sub

    ' ###################################################################################################################
    ' ###################################################################################################################
    ' ###################################################################################################################
    ' Set Single Attribute - No Expand
    Public Sub AttrQuick()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        Dim lbrEnd As Boolean = False
        ' Enter or Esc ends the loop.
        Do While lbrEnd = False
            Dim pnoOne As New ACE.PromptNestedEntityOptions(vbCrLf & "DS> Select Attribute:")
            pnoOne.AllowNone = True
            Dim perSat As ACE.PromptEntityResult = SupExtEditor.ActEdt.GetNestedEntity(pnoOne)

            If perSat.Status = ACE.PromptStatus.OK Then
                ' Each pick runs in its own transaction, so every edit is committed at once and a
                ' later Esc does not undo earlier ones.
                Using trnQat As ADB.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Dim entAtt As ADB.Entity = perSat.ObjectId.GetObject(ADB.OpenMode.ForRead)
                    ' The type is checked on a read-only open before the object is reopened for
                    ' write.
                    If TypeOf entAtt Is ADB.AttributeReference Then
                        Dim fatAvl As ADB.AttributeReference = perSat.ObjectId.GetObject(ADB.OpenMode.ForWrite)
                        Dim pspNvs As New ACE.PromptStringOptions(vbCrLf & "DS> New Attribute Value:")
                        ' The current value is the default, so pressing Enter writes the same text
                        ' back. A cancelled prompt leaves the value as it was.
                        pspNvs.DefaultValue = fatAvl.TextString
                        ' AllowSpaces lets the value contain spaces instead of a space ending the
                        ' input.
                        pspNvs.AllowSpaces = True
                        Dim prsQav As ACE.PromptResult = SupExtEditor.ActEdt.GetString(pspNvs)
                        If prsQav.Status = ACE.PromptStatus.OK Then fatAvl.TextString = prsQav.StringResult
                    Else
                        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Selected Object Not AttributeReference", True)
                    End If
                    ' The commit also runs when a non-attribute was picked; nothing was modified
                    ' in that case.
                    trnQat.Commit()
                End Using
            ElseIf perSat.Status = ACE.PromptStatus.None OrElse perSat.Status = ACE.PromptStatus.Cancel OrElse perSat.Status = ACE.PromptStatus.Error Then
                lbrEnd = True
            End If
        Loop
    End Sub
    ' ###################################################################################################################
    ' ###################################################################################################################
    ' ###################################################################################################################
    ' Set Text Value to Attribute(s) having specific TagName
    Public Sub AttrSetCmd()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "")
        ' Select Inserts w/Attributes
        Dim tpbBca As New List(Of ADB.TypedValue)()
        tpbBca.Add(New ADB.TypedValue(ADB.DxfCode.Start, "INSERT"))
        tpbBca.Add(New ADB.TypedValue(ADB.DxfCode.HasSubentities, 1))
        SupExtEditor.ActEdt().WriteMessage(vbLf & "DS> Select Inserts w/Attributes ...")
        Dim sspSbi As New ACE.SelectionFilter(tpbBca.ToArray())
        Dim nslSel As ACE.PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(sspSbi)

        If nslSel.Status = ACE.PromptStatus.OK Then
            ' Find Tag
            Dim pspTmp As New ACE.PromptStringOptions(vbCrLf & "DS> Find Tag Name")
            Dim prsTag As ACE.PromptResult = SupExtEditor.ActEdt.GetString(pspTmp)

            If prsTag.Status = ACE.PromptStatus.OK Then
                ' New Text Value
                Dim pspTvs As New ACE.PromptStringOptions(vbCrLf & "DS> Set Text Value")
                pspTvs.AllowSpaces = True
                Dim prsTxt As ACE.PromptResult = SupExtEditor.ActEdt.GetString(pspTvs)

                If prsTxt.Status = ACE.PromptStatus.OK Then
                    ' Get/Set Attribute
                    Using trnTav As ADB.Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                        For Each fobIid As ADB.ObjectId In nslSel.Value.GetObjectIds
                            Dim fbrSar As ADB.BlockReference = fobIid.GetObject(ADB.OpenMode.ForRead)
                            If fbrSar.AttributeCollection.Count > 0 Then
                                For Each fobAin As ADB.ObjectId In fbrSar.AttributeCollection
                                    ' Every attribute is opened for write, even the ones whose tag
                                    ' does not match.
                                    Dim fatSat As ADB.AttributeReference = fobAin.GetObject(ADB.OpenMode.ForWrite)
                                    ' Tags are compared case-insensitively by upper-casing both
                                    ' sides, so "rev" matches "REV". Every matching attribute in
                                    ' every selected insert gets the new text.
                                    If fatSat.Tag.ToUpper = prsTag.StringResult.ToUpper Then
                                        fatSat.TextString = prsTxt.StringResult
                                    End If
                                Next
                            End If
                        Next
                        trnTav.Commit()
                    End Using
                End If
            End If
        End If
    End Sub

End Module
