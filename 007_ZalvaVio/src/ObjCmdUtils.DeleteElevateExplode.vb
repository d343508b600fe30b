' These commands clean up or reshape entities in the active drawing through the editor and a
' database transaction. Some act on a user selection and others walk every layout block. In
' general an entity is opened for read and upgraded or opened for write only when it will change,
' the transaction is committed, and a count or notice is echoed. Duplicates are matched on type
' name, extents and simple reflected property values. Short curves are matched against a fuzz
' distance prompted with LUPREC raised. Numeric annotation is moved to the Z given by its text,
' and the low-level explode sends each entity through a temporary WMF export and import, then fits
' the imported geometry back over the source.
Imports System.IO
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports DotNetSupp

Partial Public Module ObjCmdUtils

    ''' <summary>
    ''' Delete Duplicate Objects in DWG.
    ''' </summary>
    Public Sub DeleteDups()
        ActEdt.SetCommandHelp("")

        ' A cancelled or failed selection returns before any transaction starts, so nothing is
        ' read or changed.
        Dim selRes As PromptSelectionResult = ActEdt.GetSelection
        If selRes.Status <> PromptStatus.OK Then Return

        Dim entsToErase As New List(Of ObjectId)
        Dim remainingEnts As New List(Of ObjectId)
        Dim allEntIds As New List(Of ObjectId)(selRes.Value.GetObjectIds)
        ' Handle, ObjectId and UnmanagedObject differ on every object, so they are kept out of
        ' the property comparison.
        Dim exclPropList As New List(Of String)({"Handle", "ObjectId", "UnmanagedObject"})

        Using trx As Transaction = ActDbs.TransactionManager.StartTransaction
            ' The property list of every selected entity is built once, before any pairwise work,
            ' so reflection runs once per entity rather than once per comparison.
            Dim masterPropCopyForEnts As New Dictionary(Of ObjectId,
                                                          Generic.List(Of Reflection.PropertyInfo))
            For Each lId As ObjectId In allEntIds
                Dim lEnt As Entity = lId.GetObject(OpenMode.ForRead)
                masterPropCopyForEnts.Add(lId, lEnt.PropertyList(exclPropList))
            Next
            ' Each pair is compared, so the work grows with the square of the selection size. An
            ' entity already marked for erasure is never used as the reference, and candidates
            ' already recorded in remainingEnts or equal to the reference are skipped.
            For Each lId As ObjectId In allEntIds
                ' This flag turns False as soon as the reference matches any other entity, and the
                ' reference is added to remainingEnts only while it stays True.
                Dim exists As Boolean = True
                If Not entsToErase.Contains(lId) Then
                    Dim lEnt As Entity = lId.GetObject(OpenMode.ForRead)
                    For Each cId As ObjectId In allEntIds
                        If Not remainingEnts.Contains(cId) AndAlso Not cId.Equals(lId) Then
                            Dim cEnt As Entity = cId.GetObject(OpenMode.ForRead)
                            If lEnt.GetType.Name.Equals(cEnt.GetType.Name) Then
                                ' Extents are compared with Equals on the whole Extents3d, so no
                                ' tolerance is applied. Entities that differ only slightly in
                                ' position are never treated as duplicates.
                                If lEnt.GeometricExtents.Equals(cEnt.GeometricExtents) Then
                                    'compare properties
                                    Dim lPropInfoList As Generic.List(Of Reflection.PropertyInfo) = masterPropCopyForEnts(lId)
                                    Dim cPropInfoList As Generic.List(Of Reflection.PropertyInfo) = masterPropCopyForEnts(cId)
                                    Dim allSame As Boolean = True
                                    ' Both lists are read at the same index ct, so the comparison
                                    ' relies on entities with the same type name giving lists of
                                    ' equal length and order. Properties of any other kind, such
                                    ' as points or vectors, do not affect the result.
                                    For ct As Integer = 0 To lPropInfoList.Count - 1
                                        Dim lPropInfo As Reflection.PropertyInfo = lPropInfoList(ct)
                                        Dim cPropInfo As Reflection.PropertyInfo = cPropInfoList(ct)
                                        ' Plain values (numbers, flags, enums, text) are compared; one difference keeps the object.
                                        If (lPropInfo.PropertyType.IsPrimitive OrElse lPropInfo.PropertyType.IsEnum OrElse lPropInfo.PropertyType Is GetType(String)) AndAlso
                                            Not Equals(lPropInfo.GetValue(lEnt, Nothing), cPropInfo.GetValue(cEnt, Nothing)) Then
                                            allSame = False
                                            Exit For
                                        End If
                                    Next
                                    If allSame Then
                                        ' The candidate, not the reference, is the one marked for
                                        ' erasure, and the reference stays in the drawing.
                                        entsToErase.Add(cId)
                                        exists = False
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
                If exists Then remainingEnts.Add(lId)
            Next

            If entsToErase.Count > 0 Then
                ActEdt.EchoString("DS> Total of (" & entsToErase.Count & ") Duplicate Found !!!", True)
                ' The erase runs inside the open transaction and is kept only by the commit that
                ' follows.
                ActDbs.ObjectErase(entsToErase)
            Else
                ActEdt.EchoString("DS> No Duplicate Objects Found !!!", True)
            End If
            trx.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Delete Text Objects with no Contents.
    ''' </summary>
    Public Sub DelNullText()
        ActEdt.SetCommandHelp("")

        'count and report
        Dim cnt As Integer = 0

        ' No selection is used. Every layout block, meaning model space and each paper space, is
        ' scanned in full.
        Dim db As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Using bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
                For Each btrId As ObjectId In bt
                    Dim btr As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForRead)
                    If btr.IsLayout Then
                        Dim lo As Layout = tr.GetObject(btr.LayoutId, OpenMode.ForRead)
                        For Each entId As ObjectId In btr
                            Dim nullText As Boolean = False
                            Dim ent As Entity = tr.GetObject(entId, OpenMode.ForRead)
                            If TypeOf ent Is MText Then
                                Dim mTxt As MText = ent
                                ' MText whose contents are empty or hold only the \A1; alignment
                                ' code counts as empty. Text made only of spaces is kept.
                                If mTxt.Contents = "" Or mTxt.Contents = "\A1;" Then nullText = True
                            ElseIf TypeOf ent Is DBText Then
                                Dim dbTxt As DBText = ent
                                ' Only an exact empty string qualifies for DBText.
                                If dbTxt.TextString = "" Then nullText = True
                            End If
                            If nullText Then
                                ' The entity was opened for read, so it must be upgraded before
                                ' Erase can run.
                                ent.UpgradeOpen()
                                ent.Erase()
                                cnt += 1
                            End If
                        Next
                    End If
                Next
            End Using
            tr.Commit()
        End Using

        'report count of objects erased
        If cnt > 0 Then
            ' The count is reported after the commit, so it matches what was actually erased.
            ActEdt.EchoString("DS> Total of (" & cnt.ToString & ") Empty Text Objects Deleted !!!", True)
        Else
            ActEdt.EchoString("DS> No Empty Text Objects Found !!!", True)
        End If
    End Sub

    ''' <summary>
    ''' Delete Proxy Objects.
    ''' Using proxy cleanup procedure outlined at
    ''' http://www.theswamp.org/index.php?topic=27185.msg310315#msg310315
    ''' </summary>
    Public Sub DelProxies()
        ActEdt.SetCommandHelp("")

        ' Counts are keyed by layout name, and SortedDictionary lists the report alphabetically by
        ' layout.
        Dim proxies As New SortedDictionary(Of String, Integer)
        'iterate through drawing and erase proxy objects
        Dim db As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Using bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
                For Each btrId As ObjectId In bt
                    Dim btr As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForRead)
                    If btr.IsLayout Then
                        Dim lo As Layout = tr.GetObject(btr.LayoutId, OpenMode.ForRead)
                        For Each entId As ObjectId In btr
                            ' The Using block disposes each entity wrapper at the end of its
                            ' iteration, whether or not it was erased.
                            Using ent As Entity = tr.GetObject(entId, OpenMode.ForRead)
                                If ent.IsAProxy Then
                                    ent.UpgradeOpen()
                                    ent.Erase()
                                    ' The first proxy found on a layout starts its count at 1, and
                                    ' each later one adds 1.
                                    If Not proxies.ContainsKey(lo.LayoutName) Then
                                        proxies.Add(lo.LayoutName, 1)
                                    Else
                                        proxies(lo.LayoutName) += 1
                                    End If
                                End If
                            End Using
                        Next
                    End If
                Next
            End Using
            tr.Commit()
        End Using
        If proxies.Count > 0 Then
            For Each kvP As KeyValuePair(Of String, Integer) In proxies
                ActEdt.EchoString(kvP.Key & " (" & kvP.Value & ") Proxy Objects Erased.", True)
            Next
        Else
            ActEdt.WriteMessage(vbCr & "DS> No Proxy Objects found !!!")
        End If
    End Sub

    ''' <summary>
    ''' Delete Objects with length lower than specified threshold.
    ''' </summary>
    Public Sub DelZeroLen()
        ActEdt.SetCommandHelp("")

        Dim objToChk As New PromptSelectionOptions
        objToChk.MessageForAdding = vbLf & "DS> Select Objects: "
        Dim selRes As PromptSelectionResult = ActEdt.GetSelection(objToChk)
        ' The jump goes to the end of the sub, and nothing has been changed at this point.
        If selRes.Status <> PromptStatus.OK Then GoTo TheEnd

        Dim minLen As Double
        ' LUPREC is saved and then raised to 8, so the prompt can show the 1e-8 default at full
        ' precision. It is restored straight after the prompt, before the result is checked, so a
        ' cancel also restores it.
        Dim curLUPREC As Integer = CInt(Application.GetSystemVariable("LUPREC"))

        Application.SetSystemVariable("LUPREC", 8)
        Dim pr As New PromptDistanceOptions(vbCrLf & "DS> Fuzz Factor Distance ")
        pr.AllowZero = True
        pr.AllowNegative = False
        ' Zero is allowed, so a fuzz of 0 erases only curves of exactly zero length. Negative
        ' input is refused.
        pr.DefaultValue = 0.00000001
        pr.Only2d = True
        Dim dist As PromptDoubleResult = ActEdt.GetDistance(pr)
        Application.SetSystemVariable("LUPREC", curLUPREC)
        If Not dist.Status = PromptStatus.OK Then GoTo TheEnd
        minLen = dist.Value

        Dim cnt As Integer = 0
        Dim edIds As ObjectId() = selRes.Value.GetObjectIds
        Using trx As Transaction = Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
            For Each edId As ObjectId In edIds
                Dim ent As Entity = trx.GetObject(edId, OpenMode.ForRead)
                Try
                    Dim crv As Curve = TryCast(ent, Curve)
                    If crv IsNot Nothing Then
                        ' Curve length is taken as the distance at the end parameter, and a curve
                        ' at or below the fuzz is erased. For example, with a fuzz of 1 a 0.5-long
                        ' line is removed and a 1.5-long line is kept. Entities that are not
                        ' curves are ignored.
                        If crv.GetDistanceAtParameter(crv.EndParam) <= minLen Then
                            ent.UpgradeOpen()
                            ent.Erase()
                            cnt += 1
                        End If
                    End If
                Catch ex As Teigha.Runtime.Exception
                End Try
            Next
            trx.Commit()
        End Using

        If cnt = 0 Then
            ActEdt.EchoString("DS> No qualifying objects found !!!", True)
            GoTo TheEnd
        End If

        ActEdt.EchoString("DS> (" & cnt.ToString & ") Qualifying objects removed !!!", True)

TheEnd:

    End Sub

    ''' <summary>
    ''' Elevate Annotation for objects containing Z value (in Display Text)
    ''' </summary>
    Public Sub ElevateAnno()
        ActEdt.SetCommandHelp("")

        ' Nothing is opened when the selection helper returns an empty list.
        Dim annos As List(Of ObjectId) = SelectAnnotation()
        If annos.Count > 0 Then
            Using trx As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each anno As ObjectId In annos
                    Dim ent As Entity = anno.GetObject(OpenMode.ForWrite)
                    Dim textString As String = ent.GetText(True)
                    ' Only text that parses as a number moves its entity, and any other text is
                    ' left alone.
                    If GenStrings.IsValid(textString) AndAlso IsNumeric(textString) Then
                        ' The move is the target Z minus the current centre Z of the extents. For
                        ' example, a centre at Z 2.5 with text "10" gives a 7.5 shift, so the
                        ' centre lands at Z 10.
                        Dim z As Double = ent.GeometricExtents.Center.Z
                        Dim toZ As Double = GenStrings.ToDouble(textString)
                        Dim travel As New Vector3d(0.0, 0.0, toZ - z)
                        ent.TransformBy(Matrix3d.Displacement(travel))
                    End If
                Next
                trx.Commit()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Experimental low level explode.
    ''' Uses the metafile file export/import as an explode command.
    ''' </summary>
    Public Sub ExplodeLow()
        ActEdt.SetCommandHelp("")
        ActEdt.EchoString("DS> WARNING: This is an *extremely low level* explode," & vbCrLf &
                          "the resulting geometry cannot easily be reassembled!", True)

        Dim selRes As PromptSelectionResult = ActEdt.GetSelection
        If selRes.Status <> PromptStatus.OK Then GoTo BreakPoint

        Dim ents As New List(Of ObjectId)(selRes.Value.GetObjectIds)
        ' The same temp file name is reused for every entity, and each export overwrites the
        ' previous one.
        Dim outFile As String = System.IO.Path.GetTempPath & "tempfile.wmf"
        Dim doneEnts As New List(Of ObjectId)
        Using trx As Transaction = ActDbs.TransactionManager.StartTransaction
            For Each id As ObjectId In ents
                ' The extra arguments skip erased objects and force the open on locked layers, so
                ' locked entities are exploded as well.
                Dim ent As Entity = id.GetObject(OpenMode.ForWrite, False, True)
                If TypeOf ent Is MText Then
                    Dim mTxt As MText = ent
                    ' This prepends a width-factor code to the contents before export. A replaced
                    ' source is erased at the end and a kept one gets its contents back, so the edit
                    ' only reaches the drawing through the exported geometry.
                    mTxt.Contents = "\W1.001x;" & mTxt.Contents
                End If
                ' When the export fails, nothing is imported, the source is not queued for
                ' erasure, and MText gets its prefix removed further down.
                If GenMetafile.ExportWMF(SupExtObjectId.ToList(id), outFile, True) Then
                    ' The upper-left corner of the source extents is read here and later becomes
                    ' the X and Y shift for the imported pieces.
                    Dim pos As Point3d = ent.GeometricExtents.UpperLeft
                    Dim newEnts As List(Of ObjectId) = GenMetafile.ImportWMF(ActSpc, outFile)
                    ' Only sources whose import produced at least one entity are queued for
                    ' erasure.
                    If newEnts.Count > 0 Then doneEnts.Add(id)
                    '
                    ' Get the bounding box of the inserted
                    ' group:
                    '
                    Dim newExtents As Extents3d = New Extents3d()
                    For Each newEnt As ObjectId In newEnts
                        Dim imported As Entity = newEnt.GetObject(OpenMode.ForRead)
                        ' The first imported entity sets the group extents, and each later one
                        ' enlarges them.
                        If newEnt = newEnts(0) Then newExtents = imported.GeometricExtents Else newExtents.AddExtents(imported.GeometricExtents)
                    Next

                    'get scale factor, reset & move
                    Dim scH As Double = ent.GeometricExtents.Height / newExtents.Height
                    Dim scW As Double = ent.GeometricExtents.Width / newExtents.Width
                    If Double.IsNaN(scH) Then scH = scW
                    If Double.IsNaN(scW) Then scW = scH
                    Dim scF As Double = GenDouble.MultiplyBy(GenDouble.Add(scH, scW), 0.5)
                    For Each newEnt As ObjectId In newEnts
                        Dim explodedEnt As Entity = CType(newEnt.GetObject(OpenMode.ForWrite),
                                                          Entity)
                        ' Properties such as layer and colour are copied from the source onto
                        ' every imported piece.
                        explodedEnt.SetPropertiesFrom(ent)
                        ' Each piece is scaled about the origin first and then moved by the source
                        ' corner in X and Y only, so its Z is not shifted.
                        explodedEnt.TransformBy(Matrix3d.Scaling(scF, Point3d.Origin))
                        explodedEnt.TransformBy(Matrix3d.Displacement(New Vector3d(pos.X, pos.Y, 0)))
                    Next
                End If
                ' Substring(9) removes exactly the nine characters of the width prefix added
                ' before export, and this is done only for MText that was not replaced.
                If TypeOf ent Is MText AndAlso Not doneEnts.Contains(id) Then CType(ent, MText).Contents = CType(ent, MText).Contents.Substring(9)
            Next
            ' Replaced sources are erased only after the loop, so each one's extents can still be read
            ' while its imports are fitted.
            ActDbs.ObjectErase(doneEnts)
            trx.Commit()
        End Using

BreakPoint:

    End Sub
End Module
