' Provides mesh commands for converting mesh files, importing them as a drawing mesh, exploding
' meshes into triangles, and drawing contours, edges or statistics. Commands that work on a
' drawing mesh first reduce it to a List(Of Triangle) through the Triangles overloads; Contours,
' GetEdges, JoinVectors and Statistics then work on that list. Each such command prompts first and
' then does its drawing work inside one transaction that is committed at the end. The last contour
' interval and edge mode are stored under "ZalvaVio" with RegPutValue and read back as the next
' default. Conditional compilation picks the nanoCAD or BricsCAD namespaces so one source builds
' for either host.
#If nanoCAD Then
Imports System.Drawing
Imports System.Exception
Imports System.Windows.Forms

Imports DotNetARX
Imports DotNetLib

Imports HostMgd.ApplicationServices
Imports HostMgd.EditorInput

Imports Teigha.Core
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
#Else
Imports System.Windows.Forms

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports DotNetSupp

Imports System.Data
#End If

Module MesCmdUtils
#Region "Convert Mesh File"
    ''' <summary>
    ''' Converts a mesh file from one format to another without touching the drawing. The save
    ''' dialog opens only after the open dialog is confirmed, and cancelling either one ends the
    ''' command with no message. Export runs only when the imported data reports IsValid, but the
    ''' elapsed-time message is echoed either way.
    ''' </summary>
    Sub ConvertFile()
        Using OFD As New OpenFileDialog
            OFD.Filter = ExtFilters(MesImportFilters)
            OFD.Title = "Load Cloud File"
            If OFD.ShowDialog = DialogResult.OK Then
                Using SFD As New SaveFileDialog
                    SFD.Filter = ExtFilters(MesExportFilters)
                    SFD.Title = "Save Mesh Object File"
                    If SFD.ShowDialog = DialogResult.OK Then
                        ' startTime feeds the closing echo, where the elapsed seconds are
                        ' formatted to four decimals, e.g. 1.23456 s prints as "1.2346 Seconds".
                        Dim startTime As DateTime = Now : Dim tmpPath As String = IO.Path.GetTempFileName
                        EchoString(ActEdt, "DS> Converting Mesh Object File ... ")
                        DoEvents()
                        Dim CF As New MeshFile
                        CF.Import(OFD.FileName)
                        If CF.IsValid Then
                            Dim outputOption As Integer = 0
                            ' MesOutputOption derives the export option from the chosen save path,
                            ' so the initial 0 is always overwritten before Export.
                            outputOption = MesOutputOption(SFD.FileName)
                            CF.Export(SFD.FileName, outputOption)
                        End If
                        CF = Nothing
                        EchoString(ActEdt, "DS> Converting Mesh Object File ... " & Now.Subtract(startTime).TotalSeconds.ToString("0.0000 Seconds"), True)
                        DoEvents()
                    End If
                End Using
            End If
        End Using
    End Sub
#End Region

#Region "Import File"
    ''' <summary>
    ''' Reads the file before any transaction starts, so an invalid file adds nothing to the drawing
    ''' and prints no timing message.
    ''' </summary>
    Sub ImportFile()
        Using OFD As New OpenFileDialog
            OFD.Filter = ExtFilters(MesImportFilters)
            OFD.Title = "Select Mesh Object File"
            If OFD.ShowDialog = DialogResult.OK Then
                Dim MF As New MeshFile
                MF.Import(OFD.FileName)
                If MF.IsValid Then
                    Dim startTime As DateTime = Now
                    EchoString(ActEdt, "DS> Importing Mesh Object ... ")
                    DoEvents()
                    Using trans As Transaction = ActDbs.TransactionManager.StartTransaction
                        Dim BlockTabRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
                        Dim tmpPnts As List(Of Point3d) = MF.Points
                        Dim tmpTris As List(Of MesTriangle) = MF.Triangles
                        Dim tmpMats As Dictionary(Of String, String) = MF.Materials
                        ProgressInit(ActEdt, "Progress", tmpTris.Count)
                        ' Face list in SubDMesh form: each face is its vertex count followed by
                        ' that many indices into the point list. Two triangles (0,1,2) and (0,2,3)
                        ' become 3,0,1,2,3,0,2,3. Id1 to Id3 must therefore index MF.Points.
                        Dim triOrder As New Int32Collection
                        For Each item In tmpTris
                            triOrder.Add(3) : triOrder.Add(item.Id1) : triOrder.Add(item.Id2) : triOrder.Add(item.Id3)
                            ProgressBump(ActEdt)
                        Next
                        ProgressStop(ActEdt)
                        Dim tmpMesh As New SubDMesh
                        tmpMesh.SetDatabaseDefaults()
                        ' Subdivision level 0 keeps the faces exactly as listed, with no
                        ' smoothing.
                        tmpMesh.SetSubDMesh(ToCollection(tmpPnts), triOrder, 0)
                        BlockTabRec.AppendEntity(tmpMesh)
                        trans.AddNewlyCreatedDBObject(tmpMesh, True)
                        ' Face colours are set only when more than one material exists, so a
                        ' single-material mesh keeps its default colour. n is the face index and
                        ' matches the order in which triangles went into triOrder. It has to
                        ' advance for every triangle, including "EMPTY" ones, or later faces would
                        ' get the wrong colour.
                        If tmpMats.Count > 1 Then
                            Dim n As Integer = 0
                            For Each item In tmpTris
                                If Not item.Mat.Equals("EMPTY") Then
                                    ' The triangle's material name must be a key of the materials
                                    ' dictionary; its string value is turned into a colour by
                                    ' String2Color.
                                    Dim tmpMat As String = tmpMats(item.Mat)
                                    Dim tmpSub As New SubentityId(SubentityType.Face, New IntPtr(n))
                                    tmpMesh.SetSubentColor(tmpSub, String2Color(tmpMat))
                                End If
                                n += 1
                            Next
                        End If
                        ' The solid is appended and the mesh erased only if every conversion step
                        ' succeeds. On an exception the mesh stays in model space, a message is
                        ' echoed, and the transaction still commits so the mesh is kept.
                        Try
                            tmpMesh.ConvertToSurface(True, True)
                            Dim tmpSolid As Solid3d = tmpMesh.ConvertToSolid()
                            BlockTabRec.AppendEntity(tmpSolid)
                            trans.AddNewlyCreatedDBObject(tmpSolid, True)
                            tmpMesh.Erase()
                        Catch
                            EchoString(ActEdt, "DS> Conversion to Solid Mesh too complex to turn into a solid.", True)
                        End Try
                        trans.Commit()
                    End Using
                    EchoString(ActEdt, "DS> Importing Mesh Object ... " & Now.Subtract(startTime).TotalSeconds.ToString("0.0000 Seconds"), True)
                    DoEvents()
                End If
                MF = Nothing
            End If
        End Using
    End Sub
#End Region

#Region "MESH: Explode"
    ''' <summary>
    ''' Turns each selected mesh into closed three-vertex polylines, one per triangle. The filter
    ''' string lists two DXF types separated by a comma, so either type can be picked; only
    ''' PolyFaceMesh and SubDMesh are actually exploded.
    ''' </summary>
    Sub ExplodeMesh()
        SetCommandHelp(ActEdt, "")
        Dim filList As New List(Of TypedValue)
        filList.Add(New TypedValue(DxfCode.Start, "MESH,POLYLINE"))
        Dim filter As New SelectionFilter(filList.ToArray)
        Dim prompt As PromptSelectionResult = ActEdt.GetSelection(filter) : If prompt.Status <> PromptStatus.OK Then Exit Sub
        Dim startTime As DateTime = Now
        EchoString(ActEdt, "DS> Exploding Mesh to 3dFaces ... ")
        DoEvents()
        Using trans As Transaction = ActDbs.TransactionManager.StartTransaction
            For Each objID In prompt.Value.GetObjectIds
                ' The third argument forces objects on locked layers open for write, so meshes on
                ' locked layers can still be erased.
                Dim tmpMesh As Entity = objID.GetObject(OpenMode.ForWrite, False, True)
                Dim trngle As New List(Of Triangle)
                If TypeOf (tmpMesh) Is PolyFaceMesh Then
                    Dim PFM As PolyFaceMesh = CType(tmpMesh, PolyFaceMesh)
                    trngle = Triangles(PFM)
                ElseIf TypeOf (tmpMesh) Is SubDMesh Then
                    Dim tmpSDM As SubDMesh = CType(tmpMesh, SubDMesh)
                    trngle = Triangles(tmpSDM)
                Else
                    ' Other entities the POLYLINE filter admits (2D/3D polylines, polygon meshes) stay.
                    Continue For
                End If
                For Each item As Triangle In trngle
                    Dim tmpFace As New Polyline(3)
                    tmpFace.SetDatabaseDefaults()
                    tmpFace.AddVertexAt(0, To2D(item.PointA), 0, 0, 0)
                    tmpFace.AddVertexAt(1, To2D(item.PointB), 0, 0, 0)
                    tmpFace.AddVertexAt(2, To2D(item.PointC), 0, 0, 0)
                    ' The new face takes the source mesh's layer, colour and other common
                    ' properties.
                    tmpFace.SetPropertiesFrom(tmpMesh)
                    tmpFace.Closed = True
                    ' A triangle whose 2D vertices coincide or are collinear has zero area and is
                    ' dropped.
                    If tmpFace.Area > 0 Then
                        ActSpc.AppendEntity(tmpFace)
                        trans.AddNewlyCreatedDBObject(tmpFace, True)
                    End If
                Next
                ' The source mesh is erased even when every one of its faces was dropped for zero
                ' area.
                tmpMesh.Erase()
            Next
            trans.Commit()
        End Using
        EchoString(ActEdt, "DS> Exploding Mesh to 3dFaces ... " & Now.Subtract(startTime).TotalSeconds.ToString("0.0000 Seconds"), True)
        DoEvents()
    End Sub
#End Region

#Region "Computations: Contours"
    ''' <summary>
    ''' Draws contour lines over a SubDMesh at a user-chosen interval. Each triangle produces its
    ''' own segments, and each segment becomes a separate line, so contours are not joined across
    ''' triangles.
    ''' </summary>
    Sub Contour()
        SetCommandHelp(ActEdt, "")
        Dim strKey As String = "SurDrwCon"
        Dim strEnt As PromptEntityOptions = New PromptEntityOptions(vbLf & "DS> Select Mesh Object:")
        strEnt.SetRejectMessage(vbLf & "DS> Selection Error !") : strEnt.AddAllowedClass(GetType(SubDMesh), True)
        Dim prpEnt As PromptEntityResult = ActEdt.GetEntity(strEnt) : If prpEnt.Status <> PromptStatus.OK Then Exit Sub
        Dim strDou As PromptDoubleOptions = New PromptDoubleOptions(vbCrLf & "DS> Contour Interval:")
        ' Zero and negative intervals are rejected; pressing Enter accepts the default, which is
        ' the last stored interval or 1.0 the first time.
        strDou.AllowZero = False : strDou.AllowNegative = False : strDou.AllowNone = True
        strDou.DefaultValue = RegGetValue("ZalvaVio", strKey, "ConInt", 1.0)
        Dim prpDou As PromptDoubleResult = ActEdt.GetDouble(strDou) : If prpDou.Status <> PromptStatus.OK Then Exit Sub
        Dim numLines As New List(Of ObjectId)
        ' The interval is stored only after a valid answer, so a cancel keeps the previous
        ' default.
        RegPutValue("ZalvaVio", strKey, "ConInt", prpDou.Value)
        Using trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim blkModel As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
            Dim objID As ObjectId = prpEnt.ObjectId
            ' The mesh is only read; the command adds lines and leaves the mesh unchanged.
            Dim TriList As List(Of Triangle) = Triangles(CType(objID.GetObject(OpenMode.ForRead), SubDMesh))
            For Each subTri As Triangle In TriList
                Dim segLst As List(Of Segment) = subTri.Contours(prpDou.Value)
                For Each item As Segment In segLst
                    Dim lineId As ObjectId = blkModel.AddLine(item.BegPnt, item.EndPnt)
                    numLines.Add(lineId)
                Next
            Next
            trans.Commit()
        End Using
    End Sub
#End Region

#Region "Computations: Edges"
    ''' <summary>
    ''' Draws mesh edges in one of three modes: every edge as lines, only the outer boundary as one
    ''' polyline, or the plan outline of all faces merged into regions.
    ''' </summary>
    Sub Edges()
        SetCommandHelp(ActEdt, "")
        Dim strKey As String = "SurDrwEdg"
        Dim strEnt As PromptEntityOptions = New PromptEntityOptions(vbLf & "DS> Select Mesh Object:")
        strEnt.SetRejectMessage(vbLf & "DS> Selection Error !") : strEnt.AddAllowedClass(GetType(PolyFaceMesh), True)
        strEnt.AddAllowedClass(GetType(SubDMesh), True)
        Dim prpEnt As PromptEntityResult = ActEdt.GetEntity(strEnt) : If prpEnt.Status <> PromptStatus.OK Then Exit Sub
        Dim strKeywrd As PromptKeywordOptions = New PromptKeywordOptions(vbCrLf & "DS> Draw Edges:")
        strKeywrd.Keywords.Add("All") : strKeywrd.Keywords.Add("Dissolve") : strKeywrd.Keywords.Add("Outer")
        ' The default keyword is the last mode used, or "Outer" if none has been stored.
        strKeywrd.Keywords.Default = RegGetValue("ZalvaVio", strKey, "DrwMth", "Outer")
        Dim prpKeywrd As PromptResult = ActEdt.GetKeywords(strKeywrd) : If prpKeywrd.Status <> PromptStatus.OK Then Exit Sub
        RegPutValue("ZalvaVio", strKey, "DrwMth", prpKeywrd.StringResult)
        Using trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim blkModel As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
            Dim objID As ObjectId = prpEnt.ObjectId
            Dim subMsh As Entity = objID.GetObject(OpenMode.ForWrite)
            Dim TriList As New List(Of Triangle)
            If TypeOf (subMsh) Is PolyFaceMesh Then
                Dim PFM As PolyFaceMesh = CType(subMsh, PolyFaceMesh)
                TriList = Triangles(PFM)
            ElseIf TypeOf (subMsh) Is SubDMesh Then
                Dim smsh As SubDMesh = CType(subMsh, SubDMesh)
                TriList = Triangles(smsh)
            End If
            Select Case prpKeywrd.StringResult
                Case "Dissolve"
                    Dim startTime As DateTime = Now
                    EchoString(ActEdt, "DS> Dissolving Faces, Forming Polyline2D ... ")
                    DoEvents()
                    ' Dissolve projects each triangle to a closed 2D polyline, skips zero-area
                    ' ones, and builds one region per polyline. Uniting those regions removes the
                    ' shared inner edges and leaves the outer outline and any holes.
                    Dim pCollection As DBObjectCollection = New DBObjectCollection()
                    For Each FAC As Triangle In TriList
                        Dim tmpFac As New Polyline(3)
                        tmpFac.AddVertexAt(0, To2D(FAC.PointA), 0, 0, 0)
                        tmpFac.AddVertexAt(1, To2D(FAC.PointB), 0, 0, 0)
                        tmpFac.AddVertexAt(2, To2D(FAC.PointC), 0, 0, 0)
                        tmpFac.Closed = True
                        If tmpFac.Area > 0 Then pCollection.Add(tmpFac)
                    Next
                    Dim areas As DBObjectCollection = Region.CreateFromCurves(pCollection)
                    ' All regions are united into the first one. Merged regions and the united
                    ' region are never added to the database, so they are disposed here.
                    Using msRgn As Region = CType(areas(0), Region)
                        For i As Integer = 1 To areas.Count - 1
                            msRgn.BooleanOperation(BooleanOperationType.BoolUnite, CType(areas(i), Region))
                            areas(i).Dispose()
                        Next
                        Dim lines As DBObjectCollection = msRgn.ToPolylines()
                        For Each item As DBObject In lines
                            ActSpc.AppendEntity(item)
                            trans.AddNewlyCreatedDBObject(item, True)
                        Next
                        'Polyline Dissolve MUST be a single object
                        'Otherwise its incompatible for GeoLoc or Earthwork !!!
                    End Using
                    ' The temporary triangle polylines were never added to the database either, so
                    ' they are disposed after the regions are built.
                    For Each item As DBObject In pCollection
                        item.Dispose()
                    Next
                    EchoString(ActEdt, "DS> Dissolving Faces, Forming Polyline2D ... " & Now.Subtract(startTime).TotalSeconds.ToString("0.0000 Seconds"), True)
                    DoEvents()
                Case Else
                    ' doAll is True only for "All"; the "Outer" mode asks GetEdges for its reduced
                    ' edge set.
                    Dim doAll As Boolean = IIf(prpKeywrd.StringResult = "All", True, False)
                    Dim edgList As List(Of Segment) = TriangleList.GetEdges(TriList, doAll)
                    If prpKeywrd.StringResult = "All" Then
                        For Each item As Segment In edgList
                            blkModel.AddLine(item.BegPnt, item.EndPnt)
                        Next
                    ElseIf prpKeywrd.StringResult = "Outer" Then
                        ' Only the first chain returned by JoinVectors is drawn. IsFlat picks a
                        ' lightweight polyline or a 3D polyline for that vertex list.
                        Dim vrtxLst As List(Of Point3d) = SegmentList.JoinVectors(edgList).Item(0)
                        If IsFlat(vrtxLst) Then blkModel.AddLwPolyline(vrtxLst) Else blkModel.Add3dPolyline(vrtxLst)
                    End If
            End Select
            trans.Commit()
        End Using
    End Sub
#End Region

#Region "Mesh Statistics"
    ''' <summary>
    ''' Shows mesh statistics for a PolyFaceMesh or PolygonMesh. Triangles come from the Entity
    ''' overload of Triangles, and the summary dictionary is shown through a DataGridView. The grid
    ''' is disposed once PromptOutput returns, and the read-only transaction commits with no
    ''' changes.
    ''' </summary>
    Sub Statistics()
        SetCommandHelp(ActEdt, "")
        Dim strEnt As PromptEntityOptions = New PromptEntityOptions(vbLf & "DS> Select Mesh Object:")
        strEnt.SetRejectMessage(vbLf & "DS> Selection Error !") : strEnt.AddAllowedClass(GetType(PolyFaceMesh), True)
        strEnt.AddAllowedClass(GetType(PolygonMesh), True)
        Dim prpEnt As PromptEntityResult = ActEdt.GetEntity(strEnt) : If prpEnt.Status <> PromptStatus.OK Then Exit Sub
        Using trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim smsh As Entity = prpEnt.ObjectId.GetObject(OpenMode.ForRead)
            Dim TriList As List(Of Triangle) = Triangles(smsh)
            Dim SmryData As Dictionary(Of String, String) = TriangleList.Statistics(TriList)
            Using msPrspDtaGrd As New DataGridView
                FillFromDictionary(msPrspDtaGrd, SmryData)
                PromptOutput(msPrspDtaGrd)
            End Using
            trans.Commit()
        End Using
    End Sub
#End Region

End Module
