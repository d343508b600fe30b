' Interactive editor commands that filter, restyle, outline, snap and clean up user-selected
' drawing entities. Each public Sub prompts on the active editor, reads or writes the picked
' entities inside its own transaction, and either leaves a new implied selection or saves the
' changes. SnapOptions keeps its last option and search radius in the registry, so later runs
' offer them as defaults. ShrinkWrap depends on a fixed order of steps: it commits a frame, makes
' sure the frame is on screen, runs BOUNDARY, and only then deletes the extra polylines.
Imports DotNetSupp
Imports DotNetSupp.GenControl
Imports DotNetSupp.GenDouble
Imports DotNetSupp.GenString

Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Teigha.Runtime

Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices
Imports System.Reflection
Imports DotNetSupp.GenRegistry

Partial Public Module ObjCmdUtils

    ''' <summary>
    ''' Selects closed curves whose area lies between a minimum and a maximum, both inclusive. Zero
    ''' and negative bounds are refused. The minimum defaults to 1e-8, which leaves out degenerate
    ''' closed curves with no area. If nothing qualifies, the current selection stays as it was and
    ''' no message is shown.
    ''' </summary>
    Public Sub SelectByArea()
        SetCommandHelp(ActEdt, "")

        Dim Result As PromptSelectionResult = Nothing
        Dim PSOpts As New PromptSelectionOptions()
        PSOpts.MessageForAdding = vbLf + "DS> Objects to Evaluate: "
        Result = ActEdt.GetSelection(PSOpts)

        If Result.Status <> PromptStatus.OK Then Exit Sub

        Dim pdoMin As New PromptDoubleOptions(vbCrLf + "DS> Minimum Value:")
        pdoMin.AllowZero = False
        pdoMin.AllowNegative = False
        pdoMin.AllowNone = True
        pdoMin.DefaultValue = 0.00000001
        Dim pdrMin As PromptDoubleResult = ActEdt.GetDouble(pdoMin)
        If pdrMin.Status <> PromptStatus.OK Then Exit Sub

        Dim pdoMax As New PromptDoubleOptions(vbCrLf + "DS> Maximum Value:")
        pdoMax.AllowZero = False
        pdoMax.AllowNegative = False
        pdoMax.AllowNone = True
        pdoMax.DefaultValue = Double.MaxValue
        Dim pdrMax As PromptDoubleResult = ActEdt.GetDouble(pdoMax)
        If pdrMax.Status <> PromptStatus.OK Then Exit Sub

        Dim List As New List(Of ObjectId)
        Dim Ids() As ObjectId = Result.Value.GetObjectIds()
        Using Trans As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
            For Each Id As ObjectId In Ids
                Dim Entity As Entity = Trans.GetObject(Id, OpenMode.ForRead, False)
                Try
                    ' Entities that are not curves, and curves that are open, are skipped before
                    ' their Area is read.
                    Using Curve = TryCast(Entity, Curve)
                        If Curve Is Nothing Then Continue For
                        If Not Curve.Closed Then Continue For
                        Dim vArea As Double = Curve.Area
                        If vArea < pdrMin.Value OrElse vArea > pdrMax.Value Then Continue For
                        List.Add(Id)
                    End Using
                Catch ex As Teigha.Runtime.Exception

                End Try
            Next
            If List.Count > 0 Then
                ActEdt.SetImpliedSelection(List.ToArray())
                ActEdt.WriteMessage(vbCr + "DS> Total of (" & List.Count & ") Objects Selected")
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Keeps an entity only when its whole Z range fits inside the bounds, so both its lowest and
    ''' highest extents points must qualify. For example, with min 0 and max 10, an entity spanning
    ''' Z 2..12 is rejected.
    ''' </summary>
    Public Sub SelectByElev()
        SetCommandHelp(ActEdt, "")

        Dim Result As PromptSelectionResult = Nothing
        Dim PSOpts As New PromptSelectionOptions()
        PSOpts.MessageForAdding = vbLf + "DS> Objects to Evaluate: "
        Result = ActEdt.GetSelection(PSOpts)

        If Result.Status <> PromptStatus.OK Then Exit Sub

        Dim pdoMin As New PromptDoubleOptions(vbCrLf + "DS> Minimum Value:")
        pdoMin.AllowZero = True
        pdoMin.AllowNegative = True
        pdoMin.AllowNone = True
        ' The defaults span the full range of Double, so with these values no entity is rejected
        ' because of its Z range.
        pdoMin.DefaultValue = Double.MinValue
        Dim pdrMin As PromptDoubleResult = ActEdt.GetDouble(pdoMin)
        If pdrMin.Status <> PromptStatus.OK Then Exit Sub

        Dim pdoMax As New PromptDoubleOptions(vbCrLf + "DS> Maximum Value:")
        pdoMax.AllowZero = True
        pdoMax.AllowNegative = True
        pdoMax.AllowNone = True
        pdoMax.DefaultValue = Double.MaxValue
        Dim pdrMax As PromptDoubleResult = ActEdt.GetDouble(pdoMax)
        If pdrMax.Status <> PromptStatus.OK Then Exit Sub

        Dim List As New List(Of ObjectId)
        Dim Ids() As ObjectId = Result.Value.GetObjectIds()
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            For Each Id As ObjectId In Ids
                Dim Entity As Entity = Trans.GetObject(Id, OpenMode.ForRead, False)
                Try
                    ' GeometricExtents can throw for entities without valid extents. The Catch
                    ' below then skips that entity.
                    Dim vMin As Double = Entity.GeometricExtents.MinPoint.Z
                    Dim vMax As Double = Entity.GeometricExtents.MaxPoint.Z
                    If vMin < pdrMin.Value OrElse vMax > pdrMax.Value Then Continue For
                    List.Add(Id)
                Catch ex As Teigha.Runtime.Exception

                End Try
            Next
            If List.Count > 0 Then
                ActEdt.SetImpliedSelection(List.ToArray())
                ActEdt.WriteMessage(vbCr + "DS> Total of (" & List.Count & ") Objects Selected")
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Scans every entity in the current space with no prompt. It selects those that expose a
    ''' property named "Normal" whose vector IsNormal rejects.
    ''' </summary>
    Public Sub SelectNon()
        SetCommandHelp(ActEdt, "")

        Dim List As New List(Of ObjectId)
        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            For Each vID As ObjectId In ActSpc
                Dim vEnt As Entity = vID.GetObject(OpenMode.ForRead)
                ' Reflection reaches Normal on any entity type that defines it, even though Entity
                ' itself has no such member. Entities without the property never enter the list.
                Dim TypePropertiesList As PropertyInfo() = vEnt.GetType().GetProperties()
                For Each Prp In TypePropertiesList
                    If Prp.Name <> "Normal" Then Continue For
                    Dim vVect As Vector3d = Prp.GetValue(vEnt, Nothing)
                    If IsNormal(vVect) Then Exit For
                    List.Add(vID)
                    Exit For
                Next
            Next
            Trans.Commit()
        End Using

        If List.Count > 0 Then
            ActEdt.SetImpliedSelection(List.ToArray())
            EchoString(ActEdt, "DS> Total of (" & List.Count & ") Objects Selected", True)
        Else
            EchoString(ActEdt, "DS> No Qualifying Objects Found !!!", True)
        End If

    End Sub

    ''' <summary>
    ''' Gives the picked entities the current color, layer, linetype, linetype scale and lineweight
    ''' from the database settings.
    ''' </summary>
    Public Sub SetCurrent()
        SetCommandHelp(ActEdt, "")

        Dim vResult As PromptSelectionResult = ActEdt.GetSelection
        If vResult.Status = PromptStatus.OK Then
            Dim LockCnt As Integer = 0
            Dim vList As List(Of ObjectId) = New List(Of ObjectId)(vResult.Value.GetObjectIds())
            Using vTrans As Transaction = ActDbs.TransactionManager.StartTransaction()
                For Each vId As ObjectId In vList
                    ' The third argument forces entities on locked layers to open. They are then
                    ' counted and left unchanged instead of making the open fail.
                    Dim vEnt As Entity = vId.GetObject(OpenMode.ForWrite, False, True)
                    ' The lock test uses the entity's original layer, read before LayerId is
                    ' reassigned below.
                    Dim vLay As LayerTableRecord = vEnt.LayerId.GetObject(OpenMode.ForRead)
                    If vLay.IsLocked = False Then
                        vEnt.Color = ActDbs.Cecolor
                        vEnt.LayerId = ActDbs.Clayer
                        vEnt.LinetypeId = ActDbs.Celtype
                        vEnt.LinetypeScale = ActDbs.Celtscale
                        vEnt.LineWeight = ActDbs.Celweight
                    Else
                        LockCnt += 1
                    End If
                Next
                vTrans.Commit()
            End Using
            If LockCnt > 0 Then
                EchoString(ActEdt, "DS> Total of (" & LockCnt & ") Locked Objects Ignored !!!", True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Outlines the selection. It draws a frame around the model-space objects, runs BOUNDARY
    ''' inside the frame, then removes the frame and its traced copy, leaving the new polylines that
    ''' BOUNDARY traced.
    ''' </summary>
    Public Sub ShrinkWrap()
        SetCommandHelp(ActEdt, "")

        ActEdt.WriteMessage(vbLf + "DS> Select Model Space Objects ...")
        Dim Result = ActEdt.GetSelection()
        If Result.Status <> PromptStatus.OK Then Exit Sub

        Dim vExt As Extents3d = Nothing
        Dim vPid As ObjectId = ObjectId.Null
        Dim vPln As Teigha.DatabaseServices.Polyline = Nothing

        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim vBtr As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
            Dim vFst As Boolean = True
            For Each vId As ObjectId In Result.Value.GetObjectIds
                Dim vEnt As Entity = vId.GetObject(OpenMode.ForRead)
                ' Only entities owned by model space add to the extents. Objects picked in other
                ' spaces are ignored.
                If vEnt.OwnerId = vBtr.ObjectId Then
                    ' The first entity seeds vExt, because the default Extents3d is not a usable
                    ' starting box.
                    If vFst Then vExt = vEnt.GeometricExtents : vFst = False
                    vExt.AddExtents(vEnt.GeometricExtents)
                End If
            Next
            vExt = vExt.ExpandBy(1.1)
            Dim vList As List(Of Point3d) = vExt.Points2D
            vPln = AddLwPolyline(vBtr, vList, Nothing)
            vPln.Closed = True
            vPid = vPln.ObjectId
            ' The frame must be committed before BOUNDARY runs, because that command works on
            ' database content outside this transaction.
            Trans.Commit()
        End Using

        GenSystem.DoEvents()

        ' The pick point sits 1 unit in X and Y from the expanded lower-left corner. It lies
        ' between the frame and the objects, so BOUNDARY traces that gap region.
        Dim vIns As Point3d = vExt.LowerLeft.Add(New Vector3d(1, 1, 0))
        Using TransE As Transaction = ActDbs.TransactionManager.StartTransaction
            ' BOUNDARY only finds edges that are visible, so the view is zoomed to the frame
            ' whenever it is not fully shown.
            If CurrExtents(ActEdt).Encloses(vExt, False) = False Then
                ZoomWindow(ActEdt, vExt.MinPoint, vExt.MaxPoint, 0.05F)
            End If

            ' Remembering the last object id lets NewObjectIds collect only what BOUNDARY creates.
            Dim vPos As ObjectId = LastObjectId(ActDbs)
            ' CMDECHO is turned off around the scripted command to hide its prompts and turned
            ' back on afterwards.
            Bricscad.ApplicationServices.Application.SetSystemVariable("CMDECHO", 0)
            Using vBuf As New ResultBuffer
                vBuf.Add(New TypedValue(LispDataType.Text, "_-BOUNDARY"))
                vBuf.Add(New TypedValue(LispDataType.Point3d, vIns))
                ' The empty string ends BOUNDARY's point prompt, as pressing Enter would.
                vBuf.Add(New TypedValue(LispDataType.Text, ""))
                RunCommand(vBuf)
            End Using
            Bricscad.ApplicationServices.Application.SetSystemVariable("CMDECHO", 1)

            Dim vList As List(Of ObjectId) = NewObjectIds(ActDbs, vPos, Nothing)
            vPln = vPid.GetObject(OpenMode.ForWrite)
            For Each Id In vList
                Dim vEnt As Entity = Id.GetObject(OpenMode.ForWrite)
                If vEnt IsNot Nothing Then
                    If TypeOf vEnt Is Teigha.DatabaseServices.Polyline Then
                        Dim vPlnC As Teigha.DatabaseServices.Polyline = vEnt
                        ' A new polyline whose area matches the frame's within 1e-8 is taken as
                        ' BOUNDARY's copy of the frame and erased.
                        If FuzzEqual(vPlnC.Area, vPln.Area, 0.00000001) Then
                            vPlnC.Erase()
                        End If
                    End If
                End If
            Next

            vPln.Erase()
            TransE.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Moves the vertices of the selected entities by one of three rules. Adjacent moves a vertex
    ''' onto the nearest circle, insert or point. Ends moves the end nearer a picked point onto that
    ''' point. Grid rounds X and Y to the GRIDUNIT spacing.
    ''' </summary>
    Public Sub SnapOptions()
        SetCommandHelp(ActEdt, "")

        Dim sReg As String = "ObjSnpOpt"
        Dim pko As New PromptKeywordOptions(vbCrLf + "DS> Option: ")
        pko.Keywords.Add("Adjacent")
        pko.Keywords.Add("Ends")
        pko.Keywords.Add("Grid")

        ' The last chosen keyword is saved under PriOpt and offered as the default next time. The
        ' first run defaults to Grid.
        pko.Keywords.Default = RegGetValue("ZalvaVio", sReg, "PriOpt", "Grid")
        Dim vRes As PromptResult = ActEdt.GetKeywords(pko)
        If vRes.Status <> PromptStatus.OK AndAlso vRes.Status <> PromptStatus.Keyword Then Exit Sub

        RegPutValue("ZalvaVio", sReg, "PriOpt", vRes.StringResult)
        Dim Types As New List(Of TypedValue)
        ' The "*" start filter accepts every entity type.
        Types.Add(New TypedValue(DxfCode.Start, "*"))
        Dim Filter As New SelectionFilter(Types.ToArray)
        Dim promptRes As PromptSelectionResult = ActEdt.GetSelection(Filter)

        If promptRes.Status <> PromptStatus.OK Then Exit Sub
        Dim SearchDist As Double = 0.0
        Dim PntEnds As Point3d
        Dim DoAction As Boolean = False

        Dim PntGrid As Point2d = Bricscad.ApplicationServices.Application.GetSystemVariable("GRIDUNIT")
        Select Case vRes.StringResult
            Case "Adjacent"
                Dim pdo As New PromptDistanceOptions("DS> Search Radius: ")
                pdo.DefaultValue = RegGetValue("ZalvaVio", sReg, "RadVal", 1.0)
                pdo.Only2d = True

                Dim pdr As PromptDoubleResult = ActEdt.GetDistance(pdo)
                ' Cancelling the radius or point prompt leaves DoAction False, so nothing is
                ' changed.
                If pdr.Status <> PromptStatus.OK Then Exit Select

                RegPutValue("ZalvaVio", sReg, "RadVal", pdr.Value)
                SearchDist = pdr.Value
                DoAction = True
            Case "Ends"
                Dim ppo As New PromptPointOptions("DS> Pick Point:")
                Dim ppr As PromptPointResult = ActEdt.GetPoint(ppo)
                If ppr.Status <> PromptStatus.OK Then Exit Select

                PntEnds = ppr.Value
                DoAction = True
            Case "Grid"
                EchoString(ActEdt, "DS> Grid Settings - X: " & PntGrid.X.ToString & "   Y: " & PntGrid.Y.ToString, True)
                EchoString(ActEdt, "DS> Use GRID command to make changes!", True)
                DoAction = True
        End Select

        If DoAction Then
            Using TransE As Transaction = ActDbs.TransactionManager.StartTransaction()
                For Each vID As ObjectId In promptRes.Value.GetObjectIds
                    Dim vChg As Boolean = False
                    Dim vEnt As Entity = vID.GetObject(OpenMode.ForRead)
                    Dim vList As List(Of Point3d) = GetPoints(vID)
                    For I As Integer = 0 To vList.Count - 1
                        Dim vPnt As Point3d = vList(I)

                        Select Case vRes.StringResult
                            Case "Adjacent"
                                Dim vList2 = New List(Of Point3d)
                                Dim Angle As Double = 0.0
                                ' Angles 0,15,...,360 give 25 polygon points; the last repeats the
                                ' first, closing a ring of radius SearchDist around the vertex.
                                Do Until Angle > 360.0
                                    vList2.Add(PntPolar(vPnt, Angle, SearchDist, 0))
                                    Angle += 15.0
                                Loop

                                Dim Types2 As New List(Of TypedValue)
                                Types2.Add(New TypedValue(DxfCode.Start, "CIRCLE,INSERT,POINT"))
                                Dim Filter2 As New SelectionFilter(Types2.ToArray)
                                Dim promptRes2 As PromptSelectionResult = ActEdt.SelectCrossingPolygon(ToCollection(vList2), Filter2)
                                If promptRes2.Status <> PromptStatus.OK Then Continue For

                                Dim CurDst As Double = Double.MaxValue
                                Dim Id() As ObjectId = promptRes2.Value.GetObjectIds()

                                For Cnt As Integer = 0 To Id.Length - 1
                                    ' The entity being edited can fall inside its own search
                                    ' polygon, so it is excluded.
                                    If Id(Cnt).Equals(vID) Then Continue For
                                    Dim vList3 = GetPoints(Id(Cnt))
                                    Dim Dist As Double = Distance(vPnt, vList3(0), False)
                                    ' Keeps the strictly nearest candidate inside the radius. With
                                    ' SearchDist 1 and candidates at 0.7 then 0.4, the vertex ends
                                    ' on the 0.4 one. A candidate's first GetPoints point is the
                                    ' snap target.
                                    If Dist >= SearchDist OrElse Dist >= CurDst Then Continue For

                                    vPnt = vList3(0)
                                    CurDst = Dist
                                    vChg = True
                                Next
                            Case "Ends"
                                ' Only the first or last vertex can move, whichever is strictly
                                ' nearer PntEnds. On a tie, or with a single vertex, nothing
                                ' moves.
                                If I = 0 Then
                                    If Distance(First(vList), PntEnds, False) < Distance(Last(vList), PntEnds, False) Then
                                        vPnt = PntEnds
                                        vChg = True
                                    End If
                                ElseIf I = vList.Count - 1 Then
                                    If Distance(Last(vList), PntEnds, False) < Distance(First(vList), PntEnds, False) Then
                                        vPnt = PntEnds
                                        vChg = True
                                    End If
                                End If

                            Case "Grid"
                                Dim NewX As Double
                                Dim NewY As Double

                                ' Each coordinate is rounded with a positive and a negative grid
                                ' step. The result nearer the original value is kept.
                                Dim RoundXPos As Double = RoundBy(vPnt.X, 0.0 + PntGrid.X)
                                Dim RoundYPos As Double = RoundBy(vPnt.Y, 0.0 + PntGrid.Y)
                                Dim RoundXNeg As Double = RoundBy(vPnt.X, 0.0 - PntGrid.X)
                                Dim RoundYNeg As Double = RoundBy(vPnt.Y, 0.0 - PntGrid.Y)

                                NewX = IIf((Math.Abs(vPnt.X - RoundXPos) < Math.Abs(vPnt.X - RoundXNeg)), RoundXPos, RoundXNeg)
                                NewY = IIf((Math.Abs(vPnt.Y - RoundYPos) < Math.Abs(vPnt.Y - RoundYNeg)), RoundYPos, RoundYNeg)

                                vPnt = New Point3d(NewX, NewY, vPnt.Z)
                                ' Grid mode always marks the entity changed, so every selected
                                ' entity is rewritten even when its points were already on the
                                ' grid.
                                vChg = True

                        End Select

                        ' The possibly moved point is written back, so SetPoints receives the full
                        ' vertex list.
                        vList.Item(I) = vPnt
                    Next

                    If vChg Then
                        SetPoints(vID, vList, 1.0)
                    End If
                Next
                TransE.Commit()
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Removes all extended data from the picked entities, one registered application at a time.
    ''' </summary>
    Public Sub XDataStrip()
        SetCommandHelp(ActEdt, "")
        EchoString(ActEdt, "DS Select Objects to Remove Xdata ...", True)
        Dim vResult As PromptSelectionResult = ActEdt.GetSelection
        If vResult.Status <> PromptStatus.OK Then Exit Sub
        Using vTrans As Transaction = ActDbs.TransactionManager.StartTransaction()
            For Each vId As ObjectId In vResult.Value.GetObjectIds
                Dim vEnt As Entity = vTrans.GetObject(vId, OpenMode.ForWrite, False)
                Using vXd As ResultBuffer = vEnt.XData
                If vXd Is Nothing Then Continue For
                ' Application names are gathered first, then cleared in a separate pass. The
                ' entity's XData is replaced while looping, so it is not modified during the read.
                Dim vList As New List(Of String)
                For Each vRb As TypedValue In vXd
                    If vRb.TypeCode = DxfCode.ExtendedDataRegAppName Then
                        vList.Add(vRb.Value.ToString)
                    End If
                Next
                For Each vStg In vList
                    Using vNew As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, vStg))
                        ' Assigning a buffer that holds only an application name removes that
                        ' application's xdata from the entity.
                        vEnt.XData = vNew
                    End Using
                Next
                End Using
            Next
            vTrans.Commit()
        End Using

    End Sub

End Module
