' Editor commands that clean up or reshape drawing objects: they erase duplicate entities, empty
' text, proxy entities and near-zero-length curves, move numeric annotations to the elevation
' their text states, and replace entities with geometry re-imported from a Windows metafile. Each
' command first calls SetCommandHelp and then takes its input from the active editor. It does its
' database work inside a single transaction that is committed at the end. The text and proxy
' commands walk every layout block record instead of a selection, and most commands finish by
' echoing a count through SupGenEditor.EchoString.
Imports System.IO
Imports System.Reflection
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime

Partial Public Module ObjCmdUtils

#Region "Objects"
    ''' <summary>
    ''' Keeps the first entity of each group of matching entities and erases the rest. Entities
    ''' match when they have the same runtime type name, equal GeometricExtents, and equal values
    ''' for every primitive, enum or string property. For three identical circles A, B and C, A is
    ''' kept, B and C are erased, and the count echoed is 2.
    ''' </summary>
    Public Sub DeleteDups()
        SetCommandHelp(ActEdt, "")
        Dim psr As PromptSelectionResult = ActEdt.GetSelection
        If psr.Status <> PromptStatus.OK Then Exit Sub
        'this would delete leaders pointing to comments, is that ok?
        Dim ents As New List(Of ObjectId)
        ' ents holds the ids already judged duplicates, which will be erased. killed holds ids
        ' that are no longer used as comparison targets: entities with no match, plus duplicates
        ' once their turn as id1 is skipped.
        Dim killed As New List(Of ObjectId)
        Dim d1 As New List(Of ObjectId)(psr.Value.GetObjectIds)
        ' These property names are handed to PropertyList along with each entity.
        Dim lp As New List(Of String)(New String() {"Handle", "ObjectId", "UnmanagedObject"})
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim Props As New Dictionary(Of ObjectId, List(Of PropertyInfo))
            For Each id As ObjectId In d1
                Dim p1 As Entity = id.GetObject(OpenMode.ForRead)
                Props.Add(id, SupGenEntity.PropertyList(p1, lp))
            Next id
            ' An entity already in ents is not used as a reference. It keeps qualifies True, so it
            ' also lands in killed and stops being compared against.
            For Each id1 As ObjectId In d1
                Dim qualifies As Boolean = True
                If Not ents.Contains(id1) Then
                    Dim ent As Entity = id1.GetObject(OpenMode.ForRead)
                    For Each id2 As ObjectId In d1
                        If killed.Contains(id2) OrElse id2.Equals( _
                            id1) Then Continue For
                        Dim ent2 As Entity = id2.GetObject(OpenMode.ForRead)
                        ' The type-name and extents test is cheap, so it filters pairs before the
                        ' property-by-property comparison runs.
                        If ent.GetType.Name.Equals(ent2.GetType.Name) _
                            AndAlso ent.GeometricExtents.Equals( _
                            ent2.GeometricExtents) Then
                            Dim List1 = Props(id1)
                            Dim List2 = Props(id2)
                            Dim AllSame = True
                            ' Both lists are compared position by position, so two entities of the
                            ' same type must yield property lists of the same length and order.
                            ' Properties of other types, such as structures or objects, are not
                            ' compared at all.
                            For Ctr1 = 0 To List1.Count - 1
                                Dim prop1 = List1(Ctr1)
                                Dim prop2 = List2(Ctr1)
                                If (prop1.PropertyType.IsPrimitive OrElse prop1.PropertyType.IsEnum OrElse prop1.PropertyType Is GetType(String)) _
                                    AndAlso Not Equals(prop1.GetValue(ent, Nothing), prop2.GetValue(ent2, Nothing)) Then
                                    AllSame = False
                                    Exit For
                                End If
                            Next
                            ' A match marks id2 for erasure and keeps id1 out of killed, so id1
                            ' stays available as a reference for later entities.
                            If AllSame Then
                                ents.Add(id2)
                                qualifies = False
                            End If
                        End If
                    Next id2
                End If
                If qualifies Then killed.Add(id1)
            Next

            ' Erasure happens inside the open transaction, so the Commit that follows makes it
            ' permanent.
            If ents.Count > 0 Then
                SupGenEditor.EchoString( _
                    ActEdt, "DS> Total of (" & ents.Count.ToString _
                    & ") Duplicate Found !!!", True)
                ObjectErase(ActDbs, ents)
            Else
                SupGenEditor.EchoString(ActEdt, _
                                "DS> No Duplicate Objects Found !!!", True)
            End If
            Trans.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Erases MText whose Contents is empty or exactly "\A1;", and DBText whose TextString is
    ''' empty. It scans model space and every paper space layout, and no selection is asked for.
    ''' </summary>
    Sub DelNullText()
        SetCommandHelp(ActEdt, "")
        Dim NoText = 0
        Dim db As Database = Application.DocumentManager.MdiActiveDocument. _
                             Database
        Using trans As Transaction = db.TransactionManager.StartTransaction
            Using BT As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
                For Each btrId As ObjectId In BT
                    Dim Btr As BlockTableRecord = trans.GetObject( _
                                                  btrId, OpenMode.ForRead)
                    ' Only layout block records are scanned, so text nested inside block
                    ' definitions is left alone.
                    If Btr.IsLayout Then
                        Dim Layout As Layout = _
                            trans.GetObject(Btr.LayoutId, OpenMode.ForRead)
                        For Each objId In Btr
                            Dim Qualifies = False
                            Dim Ent As Entity = trans.GetObject( _
                                                objId, OpenMode.ForRead)
                            If TypeOf Ent Is MText Then
                                Dim MTxt = CType(Ent, MText)
                                If MTxt.Contents = "" Or _
                                    MTxt.Contents = "\A1;" Then _
                                    Qualifies = True
                            ElseIf TypeOf Ent Is DBText Then
                                Dim DTxt = CType(Ent, DBText)
                                If DTxt.TextString = "" Then Qualifies = True
                            End If
                            ' The entity is opened for read and upgraded only when it qualifies,
                            ' so entities that stay are never opened for write.
                            If Qualifies Then
                                Ent.UpgradeOpen()
                                Ent.Erase()
                                NoText = NoText + 1
                            End If
                        Next
                    End If
                Next
            End Using
            trans.Commit()
        End Using
        If NoText > 0 Then
            SupGenEditor.EchoString( _
                ActEdt, "DS> Total of (" & NoText.ToString _
                & ") Empty Text Objects Deleted !!!", True)
        Else
            SupGenEditor.EchoString(ActEdt, _
                            "DS> No Empty Text Objects Found !!!", True)
        End If
    End Sub

    '        Kills All Proxy Objects
    Public Sub DelProxies()
        SetCommandHelp(ActEdt, "")
        ' Counts are keyed by layout name in a SortedDictionary, so the report lists layouts in
        ' alphabetical order with one line each.
        Dim ProxyCtr As New SortedDictionary(Of String, Integer)
        Dim DwgDb As Database = Application.DocumentManager. _
                                MdiActiveDocument.Database
        Using Trans As Transaction = DwgDb.TransactionManager.StartTransaction
            Using BTable As BlockTable = _
                DwgDb.BlockTableId.GetObject(OpenMode.ForRead)
                For Each Btid As ObjectId In BTable
                    Dim Btr As BlockTableRecord = Trans.GetObject( _
                                                  Btid, OpenMode.ForRead)
                    If Btr.IsLayout Then
                        Dim Layout As Layout = _
                            Trans.GetObject(Btr.LayoutId, OpenMode.ForRead)
                        For Each Objid In Btr
                            Using Ent As Entity = Trans.GetObject( _
                                                  Objid, OpenMode.ForRead)
                                If Ent.IsAProxy Then
                                    Ent.UpgradeOpen()
                                    Ent.Erase()
                                    ' The first erased proxy on a layout creates its entry with a
                                    ' count of 1, and later proxies on that layout increment it.
                                    If Not ProxyCtr.ContainsKey(Layout.LayoutName) Then
                                        'first time add item
                                        ProxyCtr.Add(Layout.LayoutName, 1)
                                    Else
                                        ProxyCtr(Layout.LayoutName) += 1
                                    End If
                                End If
                            End Using
                        Next
                    End If

                Next
            End Using
            Trans.Commit()
        End Using
        ' When at least one proxy was erased, the per-layout lines replace the "none found"
        ' message.
        If ProxyCtr.Count > 0 Then
            For Each item In ProxyCtr
                SupGenEditor.EchoString(ActEdt, item.Key & _
                            " (" & item.Value & ") Proxy Objects Erased.", True)
            Next
            Exit Sub
        End If
        ActEdt().WriteMessage(vbCr & "DS> No Proxy Objects found !!!")
    End Sub

    ''' <summary>
    ''' Erases every selected curve whose total length is at or below a user-given fuzz distance.
    ''' Entities that are not curves are ignored.
    ''' </summary>
    Public Sub DelZeroLen()
        SetCommandHelp(ActEdt, "")
        ' This routine will erase squashed 'Line' and 'PLine'
        Dim Pm1 As New PromptSelectionOptions
        Pm1.MessageForAdding = vbLf & "DS> Select Objects: "
        Dim SSet = ActEdt.GetSelection(Pm1)
        If SSet.Status <> PromptStatus.OK Then Exit Sub

        ' LUPREC is raised to 8 while the prompt is shown so the default of 0.00000001 is
        ' displayed at full precision. The saved value is put back afterwards.
        Dim lupx = CInt(Application.GetSystemVariable("LUPREC"))
        Application.SetSystemVariable("LUPREC", 8)
        Dim pr As New PromptDistanceOptions(vbCrLf & "DS> Fuzz Factor Distance ")
        pr.AllowZero = True : pr.AllowNegative = False
        pr.DefaultValue = 0.00000001 : pr.Only2d = True
        Dim PtRes As PromptDoubleResult = ActEdt.GetDistance(pr)
        ' The setting is restored before the status check, so a cancelled prompt still leaves
        ' LUPREC as it was.
        Application.SetSystemVariable("LUPREC", lupx)
        If PtRes.Status <> PromptStatus.OK Then Exit Sub
        Dim NoDeleted = 0
        Dim IDs() As ObjectId = SSet.Value.GetObjectIds()
        Dim db As Database = Application.DocumentManager.MdiActiveDocument. _
                                     Database
        Using Trans As Transaction = db.TransactionManager.StartTransaction()
            For Each id As ObjectId In IDs
                Dim Ent As Entity = Trans.GetObject(id, OpenMode.ForRead)
                ' A Teigha exception on one entity skips that entity and leaves it in place,
                ' without stopping the loop.
                Try
                    ' NOTE: GetDistanceAtParameter can fail if parameter = inf
                    ' But if .StartParam = .EndParam, distance is Zero. 
                    Dim Crv = TryCast(Ent, Curve)
                    ' The curve length is read as the distance at EndParam. With the default fuzz
                    ' of 0.00000001, a line of length 0.000000005 is erased and one of length
                    ' 0.001 is kept. A fuzz of 0 erases only curves of exactly zero length.
                    If Crv IsNot Nothing AndAlso Crv. _
                        GetDistanceAtParameter(Crv.EndParam) _
                        <= PtRes.Value Then
                        Ent.UpgradeOpen()
                        Ent.Erase()
                        NoDeleted = NoDeleted + 1
                    End If
                Catch ex As Teigha.Runtime.Exception
                End Try
            Next
            Trans.Commit()
        End Using
        If NoDeleted = 0 Then
            SupGenEditor.EchoString(ActEdt, _
                            "DS> No qualifying objects found !!!", True)
        Else
            SupGenEditor.EchoString(ActEdt, "DS> (" & NoDeleted.ToString & ") " & _
                            "Qualifying objects removed !!!", True)
        End If
    End Sub

    ''' <summary>
    ''' For each selected annotation whose text is numeric, moves the entity straight along Z so
    ''' that the centre of its extents lands at the elevation the text states.
    ''' </summary>
    Public Sub ElevateAnno()
        SetCommandHelp(ActEdt, "")
        Dim AnnOList = SelectAnnotation()
        If AnnOList.Count = 0 Then Exit Sub
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction()
            For Each id As ObjectId In AnnOList
                Dim Ent As Entity = id.GetObject(OpenMode.ForWrite)
                Dim Txt As String = SupGenEntity.GetText(Ent, True)
                If SupGenStrings.IsValid(Txt) AndAlso _
                   IsNumeric(Txt) Then
                    ' Worked example: text "12.5" on an entity whose extents centre is at Z = 2
                    ' gives a displacement of (0, 0, 10.5). X and Y are unchanged.
                    Dim Elev = SupGenExtents3d.Center( _
                        Ent.GeometricExtents).Z
                    Dim Elev2 = SupGenStrings.ToDouble(Txt)
                    Dim DispV3D As New Vector3d(0, 0, (Elev2 - Elev))
                    Ent.TransformBy(Matrix3d.Displacement(DispV3D))
                End If
            Next
            Trans.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Replaces each selected entity with the geometry produced by exporting it to a WMF file and
    ''' importing that file into the current space. The imported pieces are scaled and moved over
    ''' the original, and each original that was replaced is erased.
    ''' </summary>
    Public Sub ExplodeLow()
        SetCommandHelp(ActEdt, "")

        EchoString( _
            ActEdt, "DS> WARNING: This is an *extremely low level* explode," & vbCrLf & _
            "the resulting geometry cannot easily be reassembled!", True)
        Dim Pm1 = ActEdt.GetSelection
        If Pm1.Status <> PromptStatus.OK Then Exit Sub
        Dim ToDelete As New List(Of ObjectId)(Pm1.Value.GetObjectIds)
        ' The same temp file path is used for every entity, so each export overwrites the previous
        ' one before it is imported.
        Dim tempfile As String = Path.GetTempPath() & "tempfile" & ".wmf"
        Dim Replaced As New List(Of ObjectId)
        Using Trans = ActDbs.TransactionManager.StartTransaction
            For Each Objid In ToDelete
                ' The arguments open the entity for write without opening erased objects, and
                ' force it open even when it sits on a locked layer.
                Dim Ent As Entity = Objid.GetObject(OpenMode.ForWrite, False, True)
                If TypeOf Ent Is MText Then
                    Dim MT = CType(Ent, MText)
                    ' The 9-character prefix "\W1.001x;" is added before export. It is removed
                    ' again below if the entity is not replaced.
                    MT.Contents = "\W1.001x;" & MT.Contents
                End If
                If GenMetafile.ExportWMF(SupGenObjectId.ToList( _
                                         Objid), tempfile, True) Then
                    Dim sUL = SupGenExtents3d.UpperLeft( _
                        Ent.GeometricExtents)
                    Dim IdColl As List(Of ObjectId)
                    IdColl = GenMetafile.ImportWMF(ActSpc, tempfile)
                    ' Only originals that produced at least one imported entity are recorded, so
                    ' only those are erased at the end.
                    If IdColl.Count > 0 Then Replaced.Add(Objid)
                    Dim InsExtents As New Extents3d
                    For Each Id3 In IdColl
                        Dim Ent2 As Entity = Id3.GetObject(OpenMode.ForRead)
                        ' The extents of all imported pieces are merged: the first piece sets them
                        ' and each later piece widens them.
                        If Id3 = IdColl(0) Then InsExtents = Ent2.GeometricExtents Else InsExtents.AddExtents(Ent2.GeometricExtents)
                    Next
                    ' The scale is the ratio of original size to imported size. An original 10
                    ' high and 20 wide, imported as 5 by 10, gives InsH = 2 and InsW = 2.
                    Dim InsH = SupGenExtents3d.Height( _
                        Ent.GeometricExtents) / _
                               SupGenExtents3d.Height(InsExtents)
                    Dim InsW = SupGenExtents3d.Width(Ent.GeometricExtents) / _
                               SupGenExtents3d.Width(InsExtents)
                    ' A zero height on both sides gives 0/0 = NaN, so the other axis's ratio is
                    ' used in its place. The same applies for width.
                    If Double.IsNaN(InsH) Then InsH = InsW
                    If Double.IsNaN(InsW) Then InsW = InsH
                    ' The final scale is the average of both ratios, (InsH + InsW) * 0.5. With the
                    ' example above this is 2.
                    Dim InsScale = SupGenDouble.MultiplyBy( _
                                   SupGenDouble.Add(InsH, InsW), 0.5)
                    For Each Objid2 In IdColl
                        Dim Ent2 As Entity = _
                            Objid2.GetObject(OpenMode.ForWrite)
                        Ent2.SetPropertiesFrom(Ent)
                        ' Each piece is scaled about the origin and then moved in X and Y by the
                        ' original's upper-left corner. Z is left unchanged.
                        Ent2.TransformBy(Matrix3d.Scaling( _
                                         InsScale, New Point3d))
                        Dim VDisp = _
                            New Vector3d( _
                            sUL.X, sUL.Y, 0)
                        Ent2.TransformBy(Matrix3d.Displacement(VDisp))
                    Next
                End If
                ' When export or import gave nothing, the original MText stays, so the 9-character
                ' prefix added earlier is stripped to restore its contents.
                If TypeOf Ent Is MText AndAlso Not Replaced.Contains(Objid) Then CType(Ent, MText).Contents = CType(Ent, MText).Contents.Substring(9)
            Next
            ' Originals are erased only after all of them have been processed.
            SupExtDatabase.ObjectErase(SupExtDatabase.ActDbs, Replaced)
            Trans.Commit()
        End Using
    End Sub

#End Region

End Module
