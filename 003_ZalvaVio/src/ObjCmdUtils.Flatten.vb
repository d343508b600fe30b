' Flattens a user selection of drawing entities onto one horizontal plane by setting the Z
' coordinate of each entity to an elevation the user enters. Flatten first collects a selection
' limited by a DXF type filter. If the user asks, it uses reflection to read each entity's Normal
' property and drops from the list any entity whose normal fails IsNormal. It then opens every
' remaining entity for write in a single transaction and picks a strategy by runtime class name:
' it rewrites the Z of defining points, sets an Elevation property, or moves the whole entity by a
' displacement.
Imports System.Reflection
Imports System.Math
Imports Teigha.Runtime
Imports Teigha.Colors
Imports Teigha.Geometry
Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput
Imports BrxDb = Bricscad.ApplicationServices.Database
Imports BrxDoc = Bricscad.ApplicationServices.Document
Imports BrxEdt = Bricscad.EditorInput.Editor
Imports BrxSel = Bricscad.EditorInput.PromptSelectionResult
Imports BrxSelOpt = Bricscad.EditorInput.SelectionOptions
Imports BrxUcs = Bricscad.EditorInput.UcsSelectionOptions
Imports BrxOst = Bricscad.EditorInput.SelectOptions
Imports BrxCur = Bricscad.EditorInput.CursorResult
Imports BrxCurOpt = Bricscad.EditorInput.CursorOptions
Imports BrxKey = Bricscad.EditorInput.PromptKeywordOptions
Imports BrxIntOpt = Bricscad.EditorInput.PromptIntegerOptions
Imports BrxDblOpt = Bricscad.EditorInput.PromptDoubleOptions
Imports BrxStrOpt = Bricscad.EditorInput.PromptStringOptions
Imports BrxPntOpt = Bricscad.EditorInput.PromptPointOptions
Imports BrxPlnOpt = Bricscad.EditorInput.PromptPlineOptions
Imports BrxPSOpt = Bricscad.EditorInput.PromptSelectionOptions
Imports BrxVueRes = Bricscad.EditorInput.PromptViewResult
Imports BrxStrRes = Bricscad.EditorInput.PromptStringResult
Imports BrxIntRes = Bricscad.EditorInput.PromptIntegerResult
Imports BrxDblRes = Bricscad.EditorInput.PromptDoubleResult
Imports BrxPntRes = Bricscad.EditorInput.PromptPointResult
Imports BrxSelFil = Bricscad.EditorInput.SelectionFilter
Imports ZalvaVio.Arithmetic
Imports ZalvaVio.Conversion
Imports ZalvaVio.DirectoryFileIO
Imports ZalvaVio.Information
Imports ZalvaVio.MsgBox
Imports ZalvaVio.Strings
Imports ZalvaVio.SupGenDouble
Imports ZalvaVio.SupGenPoint3d
Imports ZalvaVio.SupGenString
Imports ZalvaVio.SupGenUcs
Imports ZalvaVio.SupGenVector3d
Imports ZalvaVio.SupExtDatabase
Imports ZalvaVio.SupGenMesh
Imports ZalvaVio.Supports
Imports ZalvaVio.SupGenExtents3d
Imports ZalvaVio.SupExtObjectId
Imports ZalvaVio.SupExtObjectIdCollection

Partial Public Module ObjCmdUtils

    ''' <summary>
    ''' Runs as one interactive sequence: selection, optional normal check, elevation prompt, then
    ''' edits. Cancelling any prompt exits before anything is written. The normal check reads
    ''' entities in its own transaction, which it commits without changes, so the edit transaction
    ''' is the only one that modifies the database.
    ''' </summary>
    Public Sub Flatten()
        '
        '
        '
        SetCommandHelp(ActEdt, "") '
        '
        Dim xFilter As BrxSelFil
        ' Holds the filter entries; only one DxfCode.Start entry is added, and it lists all
        ' accepted entity types in a single comma-separated string.
        Dim xTVs As New List(Of TypedValue)
        '
        With xTVs
            ' These are DXF type names, while the Select Case below matches .NET class names, so
            ' each type here has a differently spelled case: 3DFACE is "Face", IMAGE is
            ' "RasterImage", INSERT is "BlockReference", LWPOLYLINE is "Polyline", POINT is
            ' "DBPoint", TEXT is "DBText", ACAD_TABLE is "Table", TOLERANCE is
            ' "FeatureControlFrame". A type added here also needs a case there, or Case Else skips
            ' it.
            .Add(New TypedValue(DxfCode.Start, "3DFACE,ARC,CIRCLE,DIMENSION,ELLIPSE,HATCH,IMAGE,INSERT,LEADER,LINE,LWPOLYLINE,MESH,MULTILEADER,MLINE,MTEXT,POINT,POLYLINE,REGION,SOLID,SPLINE,ACAD_TABLE,TEXT,TOLERANCE,TRACE"))
        End With
        ' The filter is applied while the user picks, so any other entity type never reaches the
        ' id list.
        xFilter = New BrxSelFil(xTVs.ToArray)
        '
        Dim xPmtSSetRes As BrxSel = ActEdt.GetSelection(xFilter)
        '
        If xPmtSSetRes.Status <> PromptStatus.OK Then Exit Sub
        '
        Dim xIds As New List(Of ObjectId)(xPmtSSetRes.Value.GetObjectIds)
        '
        Dim xPmtKeyOpt As New BrxKey(ControlChars.NewLine & "DS> Evaluate for UCS Problems:")
        ' The status test below accepts both OK and Keyword, so a keyword answer or an accepted
        ' default goes on, and anything else ends the command.
        xPmtKeyOpt.Keywords.Add("Yes")
        xPmtKeyOpt.Keywords.Add("No")
        ' With "No" as the default, the normal check only runs when "Yes" is chosen explicitly.
        xPmtKeyOpt.Keywords.Default = "No"
        '
        Dim xPmtKeyRes As PromptResult = ActEdt.GetKeywords(xPmtKeyOpt)
        '
        If xPmtKeyRes.Status <> PromptStatus.OK AndAlso
             xPmtKeyRes.Status <> PromptStatus.Keyword Then Exit Sub
        '
        If xPmtKeyRes.StringResult = "Yes" Then
            '
            Dim xIdSetRemove As New List(Of ObjectId)
            '
            Using xTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                '
                For Each xOId In xIds
                    '
                    Dim xEnt As Entity = xOId.GetObject(OpenMode.ForRead)
                    '
                    Dim xProps As PropertyInfo() = xEnt.GetType.GetProperties
                    '
                    Dim xProp As PropertyInfo
                    '
                    Dim xNrm As Vector3d
                    '
                    For Each xProp In xProps
                        '
                        If xProp.Name = "Normal" Then
                            '
                            xNrm = xProp.GetValue(xEnt, Nothing)
                            '
                            If xNrm.IsNormal Then
                                ' do nothing
                                Exit For
                            Else
                                '
                                xIdSetRemove.Add(xOId)
                                '
                                Exit For
                            End If
                            '
                        End If
                        '
                    Next
                    '
                Next
                '
                xTrans.Commit()
                '
            End Using
            '
            If xIdSetRemove.Count > 0 Then
                '
                For Each xOid As ObjectId In xIdSetRemove
                    ' Selection-set ids do not repeat, so Remove taking out only the first match
                    ' is enough to clear each flagged entity. This must happen after the loop,
                    ' because it changes the list being enumerated above.
                    xIds.Remove(xOid)
                Next
                '
                EchoString(ActEdt, "DS> Total of (" & xIdSetRemove.Count & ") Objects Removed from SelectionSet !!!", True)
                '
            Else
                '
                EchoString(ActEdt, "DS> All objects appear parallel to WCS", True)
                '
            End If
            '

        End If
        '
        If xIds.Count = 0 Then
            '
            EchoString(ActEdt, "DS> No Objects Selected to Process !!!", True)
            '
            Exit Sub
        End If
        '
        Dim xElevOpt As New BrxDblOpt(ControlChars.NewLine & "DS> Flatten to Elevation:")
        ' Zero is offered as the default target elevation; the value is read from
        ' xElevPmtDblRes.Value in every case below.
        xElevOpt.DefaultValue = 0
        '
        Dim xElevPmtDblRes As BrxDblRes = ActEdt.GetDouble(xElevOpt)
        '
        If xElevPmtDblRes.Status <> PromptStatus.OK Then Exit Sub
        '
        Using xTrans As Transaction = ActDbs.TransactionManager.StartTransaction
            '
            For Each xOId In xIds
                '
                Dim xEnt As Entity =
                    xTrans.GetObject(xOId, OpenMode.ForWrite, False, True)
                '
                Select Case xEnt.GetType.Name
                    ' Cases compare xEnt.GetType.Name, so only the exact class name matches. A
                    ' subclass with its own name falls to Case Else unchanged. The Dimension case
                    ' lists its concrete subclasses by name for this reason.
                    Case Is = "Arc"
                        '
                        Dim xArc As Arc = xEnt
                        ' Only the center's Z is replaced, so radius, angles and normal stay as
                        ' they were. For example, center (10, 20, 7.5) at elevation 0 becomes (10,
                        ' 20, 0).
                        xArc.Center = New Point3d(xArc.Center.X, xArc.Center.Y, xElevPmtDblRes.Value)
                        '
                    Case Is = "Circle"
                        '
                        Dim xCircle As Circle = xEnt
                        ' Same as the arc: X and Y are kept and only Z is set to the entered
                        ' elevation.
                        xCircle.Center = New Point3d(xCircle.Center.X, xCircle.Center.Y, xElevPmtDblRes.Value)
                        '
                    Case Is = "Dimension", "RotatedDimension", "AlignedDimension", "ArcDimension", "DiametricDimension",
                         "LineAngularDimension2", "OrdinateDimension", "Point3AngularDimension", "RadialDimension",
                         "RadialDimensionLarge"
                        '
                        Dim xDim As Dimension = xEnt
                        '
                        If TypeOf xDim Is AlignedDimension Then
                            '
                            Dim xAligDim As AlignedDimension = xDim
                            '
                            xAligDim.DimLinePoint = New Point3d(xAligDim.DimLinePoint.X, xAligDim.DimLinePoint.Y, xElevPmtDblRes.Value)
                            ' The aligned branch sets the dimension line point and both
                            ' extension-line points. It does not set Elevation, unlike the rotated
                            ' branch further down.
                            xAligDim.XLine1Point = New Point3d(xAligDim.XLine1Point.X, xAligDim.XLine1Point.Y, xElevPmtDblRes.Value)
                            xAligDim.XLine2Point = New Point3d(xAligDim.XLine2Point.X, xAligDim.XLine2Point.Y, xElevPmtDblRes.Value)
                            '
                        ElseIf TypeOf xDim Is ArcDimension Then
                            '
                            Dim xArcDim As ArcDimension = xDim
                            '
                            xArcDim.ArcPoint = New Point3d(xArcDim.ArcPoint.X, xArcDim.ArcPoint.Y, xElevPmtDblRes.Value)
                            ' All six arc-dimension points get the same Z, so their relative
                            ' positions in X and Y are kept.
                            xArcDim.CenterPoint = New Point3d(xArcDim.CenterPoint.X, xArcDim.CenterPoint.Y, xElevPmtDblRes.Value)
                            xArcDim.Leader1Point = New Point3d(xArcDim.Leader1Point.X, xArcDim.Leader1Point.Y, xElevPmtDblRes.Value)
                            xArcDim.Leader2Point = New Point3d(xArcDim.Leader2Point.X, xArcDim.Leader2Point.Y, xElevPmtDblRes.Value)
                            xArcDim.XLine1Point = New Point3d(xArcDim.XLine1Point.X, xArcDim.XLine1Point.Y, xElevPmtDblRes.Value)
                            xArcDim.XLine2Point = New Point3d(xArcDim.XLine2Point.X, xArcDim.XLine2Point.Y, xElevPmtDblRes.Value)
                            '
                        ElseIf TypeOf xDim Is DiametricDimension Then
                            '
                            Dim xDiaDim As DiametricDimension = xDim
                            '
                            xDiaDim.ChordPoint = New Point3d(xDiaDim.ChordPoint.X, xDiaDim.ChordPoint.Y, xElevPmtDblRes.Value)
                            ' Only the two chord points are rewritten for diametric dimensions.
                            xDiaDim.FarChordPoint = New Point3d(xDiaDim.FarChordPoint.X, xDiaDim.FarChordPoint.Y, xElevPmtDblRes.Value)
                            '
                        ElseIf TypeOf xDim Is LineAngularDimension2 Then
                            '
                            Dim xAngDim As LineAngularDimension2 = xDim
                            '
                            xAngDim.ArcPoint = New Point3d(xAngDim.ArcPoint.X, xAngDim.ArcPoint.Y, xElevPmtDblRes.Value)
                            ' The angular dimension is defined by two lines, so both ends of each
                            ' line get the new Z, along with the arc point.
                            xAngDim.XLine1Start = New Point3d(xAngDim.XLine1Start.X, xAngDim.XLine1Start.Y, xElevPmtDblRes.Value)
                            xAngDim.XLine1End = New Point3d(xAngDim.XLine1End.X, xAngDim.XLine1End.Y, xElevPmtDblRes.Value)
                            xAngDim.XLine2Start = New Point3d(xAngDim.XLine2Start.X, xAngDim.XLine2Start.Y, xElevPmtDblRes.Value)
                            xAngDim.XLine2End = New Point3d(xAngDim.XLine2End.X, xAngDim.XLine2End.Y, xElevPmtDblRes.Value)
                            '
                        ElseIf TypeOf xDim Is OrdinateDimension Then
                            '
                            Dim xOrdDim As OrdinateDimension = xDim
                            '
                            xOrdDim.DefiningPoint = New Point3d(xOrdDim.DefiningPoint.X, xOrdDim.DefiningPoint.Y, xElevPmtDblRes.Value)
                            ' Defining point, leader end and text position all take the elevation,
                            ' so the text does not stay at its old height.
                            xOrdDim.LeaderEndPoint = New Point3d(xOrdDim.LeaderEndPoint.X, xOrdDim.LeaderEndPoint.Y, xElevPmtDblRes.Value)
                            xOrdDim.TextPosition = New Point3d(xOrdDim.TextPosition.X, xOrdDim.TextPosition.Y, xElevPmtDblRes.Value)
                            '
                        ElseIf TypeOf xDim Is Point3AngularDimension Then
                            '
                            Dim xAngDim As Point3AngularDimension = xDim
                            '
                            xAngDim.ArcPoint = New Point3d(xAngDim.ArcPoint.X, xAngDim.ArcPoint.Y, xElevPmtDblRes.Value)
                            ' Three-point angular: center, arc point and both extension points are
                            ' set to the same Z.
                            xAngDim.CenterPoint = New Point3d(xAngDim.CenterPoint.X, xAngDim.CenterPoint.Y, xElevPmtDblRes.Value)
                            xAngDim.XLine1Point = New Point3d(xAngDim.XLine1Point.X, xAngDim.XLine1Point.Y, xElevPmtDblRes.Value)
                            xAngDim.XLine2Point = New Point3d(xAngDim.XLine2Point.X, xAngDim.XLine2Point.Y, xElevPmtDblRes.Value)
                            '
                        ElseIf TypeOf xDim Is RadialDimension Then
                            '
                            Dim xRadDim As RadialDimension = xDim
                            '
                            xRadDim.Center = New Point3d(xRadDim.Center.X, xRadDim.Center.Y, xElevPmtDblRes.Value)
                            ' Radial dimensions are handled through the center and the chord point
                            ' only.
                            xRadDim.ChordPoint = New Point3d(xRadDim.ChordPoint.X, xRadDim.ChordPoint.Y, xElevPmtDblRes.Value)
                            '
                        ElseIf TypeOf xDim Is RadialDimensionLarge Then
                            '
                            Dim xRadDim As RadialDimensionLarge = xDim
                            '
                            xRadDim.Center = New Point3d(xRadDim.Center.X, xRadDim.Center.Y, xElevPmtDblRes.Value)
                            ' The jogged radial also has a jog point, which is moved with the
                            ' center and chord point.
                            xRadDim.ChordPoint = New Point3d(xRadDim.ChordPoint.X, xRadDim.ChordPoint.Y, xElevPmtDblRes.Value)
                            xRadDim.JogPoint = New Point3d(xRadDim.JogPoint.X, xRadDim.JogPoint.Y, xElevPmtDblRes.Value)
                            '
                        ElseIf TypeOf xDim Is RotatedDimension Then
                            '
                            Dim xRotDim As RotatedDimension = xDim
                            '
                            xRotDim.DimLinePoint = New Point3d(xRotDim.DimLinePoint.X, xRotDim.DimLinePoint.Y, xElevPmtDblRes.Value)
                            xRotDim.XLine1Point = New Point3d(xRotDim.XLine1Point.X, xRotDim.XLine1Point.Y, xElevPmtDblRes.Value)
                            xRotDim.XLine2Point = New Point3d(xRotDim.XLine2Point.X, xRotDim.XLine2Point.Y, xElevPmtDblRes.Value)
                            ' The rotated branch alone also assigns Elevation after moving the
                            ' points.
                            xRotDim.Elevation = xElevPmtDblRes.Value
                            '
                        End If
                        '
                        '
                    Case Is = "Ellipse"
                        '
                        Dim xEllipse As Ellipse = xEnt
                        ' Only the ellipse center's Z changes; the axes and normal are left alone.
                        xEllipse.Center = New Point3d(xEllipse.Center.X, xEllipse.Center.Y, xElevPmtDblRes.Value)
                        '
                    Case Is = "Face"
                        '
                        Dim xFace As Face = xEnt
                        '
                        Dim xPE As Point3d
                        ' A 3D face always has four vertices, indexed 0 to 3. Each is read, given
                        ' the new Z, and written back, so a face whose corners had different
                        ' heights becomes planar.
                        Dim xPStart As Point3d
                        '
                        For xInt As Integer = 0 To 3
                            '
                            xPStart = xFace.GetVertexAt(xInt)
                            ' X and Y of the corner are kept; only Z comes from the prompt.
                            xPE = New Point3d(xPStart.X, xPStart.Y, xElevPmtDblRes.Value)
                            xFace.SetVertexAt(xInt, xPE)
                        Next
                        '
                        '
                    Case Is = "Hatch"
                        '
                        Dim xHatch As Hatch = xEnt
                        ' The hatch keeps its boundary in its own plane, so the whole hatch is
                        ' raised or lowered by setting Elevation rather than by touching loops.
                        xHatch.Elevation = xElevPmtDblRes.Value
                        '
                    Case Is = "RasterImage"
                        '
                        Dim xIMG As RasterImage = xEnt
                        ' The image is moved rigidly, not squashed. The vector runs from the point
                        ' Center returns for its extents to the same X and Y at the target Z. If
                        ' that point has Z 5 and the elevation is 0, the displacement is (0, 0,
                        ' -5), and every part of the image shifts by -5.
                        Dim xPE As Point3d = Center(xIMG.GeometricExtents)
                        Dim xPS As New Point3d(xPE.X, xPE.Y, xElevPmtDblRes.Value)
                        xIMG.TransformBy(Matrix3d.Displacement(xPE.GetVectorTo(xPS)))
                        '
                    Case Is = "BlockReference"
                        '
                        Dim xBlkRef As BlockReference = xEnt
                        ' Block references use the same rigid move. Contents at different heights
                        ' keep their spread around the new Z, so only the reference point from the
                        ' extents lands exactly on the elevation.
                        Dim xPE As Point3d = Center(xBlkRef.GeometricExtents)
                        Dim xPS As New Point3d(xPE.X, xPE.Y, xElevPmtDblRes.Value)
                        xBlkRef.TransformBy(Matrix3d.Displacement(xPE.GetVectorTo(xPS)))
                        '
                    Case Is = "Leader"
                        '
                        Dim xLdr As Leader = xEnt
                        ' Leader: rigid displacement computed from the extents, as for images and
                        ' block references.
                        Dim xPE As Point3d = Center(xLdr.GeometricExtents)
                        Dim xPS As New Point3d(xPE.X, xPE.Y, xElevPmtDblRes.Value)
                        xLdr.TransformBy(Matrix3d.Displacement(xPE.GetVectorTo(xPS)))
                        '
                    Case Is = "Line"
                        '
                        Dim xLine As Line = xEnt
                        ' Each end of the line gets the elevation separately, so a sloped line
                        ' becomes level.
                        xLine.StartPoint = New Point3d(xLine.StartPoint.X, xLine.StartPoint.Y, xElevPmtDblRes.Value)
                        xLine.EndPoint = New Point3d(xLine.EndPoint.X, xLine.EndPoint.Y, xElevPmtDblRes.Value)
                        '
                    Case Is = "MInsertBlock"
                        '
                        Dim xMiB As MInsertBlock = xEnt
                        ' Only the insertion position's Z changes for an MInsertBlock; rows,
                        ' columns and spacing are kept.
                        xMiB.Position = New Point3d(xMiB.Position.X, xMiB.Position.Y, xElevPmtDblRes.Value)
                        '
                    Case Is = "MLeader"
                        '
                        Dim xLdr As MLeader = xEnt
                        ' The multileader is moved as a whole by the extents-based displacement
                        ' rather than point by point.
                        Dim xPE As Point3d = Center(xLdr.GeometricExtents)
                        Dim xPS As New Point3d(xPE.X, xPE.Y, xElevPmtDblRes.Value)
                        xLdr.TransformBy(Matrix3d.Displacement(xPE.GetVectorTo(xPS)))
                        '
                    Case Is = "Mline"
                        '
                        Dim xMLine As Mline = xEnt
                        ' Mline: rigid displacement from the extents, the same method as the other
                        ' multi-part entities.
                        Dim xPE As Point3d = Center(xMLine.GeometricExtents)
                        Dim xPS As New Point3d(xPE.X, xPE.Y, xElevPmtDblRes.Value)
                        '
                        xMLine.TransformBy(Matrix3d.Displacement(xPE.GetVectorTo(xPS)))
                        '
                    Case Is = "MText"
                        '
                        Dim xMText As MText = xEnt
                        ' MText is moved by its Location, which carries the text to the new Z.
                        xMText.Location = New Point3d(xMText.Location.X, xMText.Location.Y, xElevPmtDblRes.Value)
                        '
                    Case Is = "DBPoint"
                        '
                        Dim xPnt As DBPoint = xEnt
                        ' Point entity: its single position takes the new Z.
                        xPnt.Position = New Point3d(xPnt.Position.X, xPnt.Position.Y, xElevPmtDblRes.Value)
                        '
                    Case Is = "PolyFaceMesh"
                        '
                        Dim xPfm As PolyFaceMesh = xEnt
                        '
                        Dim xObj As DBObject
                        '
                        For Each xVId As ObjectId In xPfm
                            '
                            xObj = xTrans.GetObject(xVId, OpenMode.ForRead)
                            '
                            If TypeOf xObj Is PolyFaceMeshVertex Then
                                '
                                Dim xPfv As PolyFaceMeshVertex = xObj
                                '
                                xPfv.UpgradeOpen()
                                ' A polyface mesh enumerates its face records as well as its
                                ' vertices, so the TypeOf test keeps only vertices. Each vertex is
                                ' opened for read and upgraded to write before its position is
                                ' set.
                                xPfv.Position = New Point3d(xPfv.Position.X, xPfv.Position.Y, xElevPmtDblRes.Value)
                                '
                            End If
                            '
                        Next
                        '
                    Case Is = "Polyline"
                        '
                        Dim xPline As Polyline = xEnt
                        ' A lightweight polyline stores 2D vertices plus one Elevation, so setting
                        ' that value moves all vertices at once.
                        xPline.Elevation = xElevPmtDblRes.Value
                        '
                    Case Is = "Polyline2d"
                        '
                        Dim xPline As Polyline2d = xEnt
                        ' A 2D polyline is also handled through its single Elevation property
                        ' rather than per vertex.
                        xPline.Elevation = xElevPmtDblRes.Value
                        '
                    Case Is = "Polyline3d"
                        '
                        Dim xPline As Polyline3d = xEnt
                        '
                        For Each xVId As ObjectId In xPline
                            '
                            Dim xVrtx As PolylineVertex3d = xTrans.GetObject(xVId, OpenMode.ForWrite)
                            ' 3D polyline vertices each carry their own Z, so each vertex id is
                            ' opened for write and set one at a time.
                            xVrtx.Position = New Point3d(xVrtx.Position.X, xVrtx.Position.Y, xElevPmtDblRes.Value)
                            '
                        Next
                        '
                    Case Is = "PolygonMesh"
                        '
                        Dim xMesh As PolygonMesh = xEnt
                        '
                        Dim xPmv As Entity
                        '
                        For Each xVrx As ObjectId In xMesh
                            '
                            xPmv = xTrans.GetObject(xVrx, OpenMode.ForWrite)
                            '
                            If TypeOf xPmv Is PolygonMeshVertex Then
                                '
                                Dim xVer As PolygonMeshVertex = xPmv
                                ' Polygon mesh children are checked with TypeOf before the cast,
                                ' so only PolygonMeshVertex objects get the new Z.
                                xVer.Position = New Point3d(xVer.Position.X, xVer.Position.Y, xElevPmtDblRes.Value)
                                '
                            End If
                            '
                        Next
                        '
                    Case Is = "Region"
                        '
                        Dim xRgn As Region = xEnt
                        ' Regions are moved rigidly by the extents-based displacement, like images
                        ' and block references.
                        Dim xPE As Point3d = Center(xRgn.GeometricExtents)
                        Dim xPS As New Point3d(xPE.X, xPE.Y, xElevPmtDblRes.Value)
                        xRgn.TransformBy(Matrix3d.Displacement(xPE.GetVectorTo(xPS)))
                        '
                    Case Is = "Solid"
                        '
                        Dim xSld As Solid = xEnt
                        '
                        Dim xPE As Point3d
                        ' A solid always has four corner points, indexed 0 to 3; each one is
                        ' rewritten with the target Z.
                        Dim xPS As Point3d
                        '
                        For xInt As Integer = 0 To 3
                            '
                            xPS = xSld.GetPointAt(xInt)
                            ' X and Y of the corner are kept unchanged.
                            xPE = New Point3d(xPS.X, xPS.Y, xElevPmtDblRes.Value)
                            xSld.SetPointAt(xInt, xPE)
                        Next
                        ''
                    Case Is = "Spline"
                        '
                        Dim xSpl As Spline = xEnt
                        '
                        Dim xPS As Point3d
                        ' Fit points are rewritten first, then control points. When NumFitPoints
                        ' is 0 the first loop runs zero times (0 To -1), and only control points
                        ' are moved.
                        Dim xPE As Point3d
                        For xInt As Integer = 0 To xSpl.NumFitPoints - 1
                            xPS = xSpl.GetFitPointAt(xInt)
                            xPE = New Point3d(xPS.X, xPS.Y, xElevPmtDblRes.Value)
                            xSpl.SetFitPointAt(xInt, xPE)
                        Next
                        '
                        For xInt As Integer = 0 To xSpl.NumControlPoints - 1
                            ' Every control point gets the same Z. For example, a spline with
                            ' control Z values 1, 4 and 2 ends with all three at the entered
                            ' elevation.
                            xPS = xSpl.GetControlPointAt(xInt)
                            xPE = New Point3d(xPS.X, xPS.Y, xElevPmtDblRes.Value)
                            xSpl.SetControlPointAt(xInt, xPE)
                        Next
                        '
                    Case Is = "SubDMesh"
                        '
                        Dim xMsh As SubDMesh = xEnt
                        ' SubDMesh vertices are handed to SupGenMesh.Flatten together with the
                        ' elevation, instead of being edited inline here.
                        Call SupGenMesh.Flatten(xMsh, xElevPmtDblRes.Value)
                        '
                    Case Is = "Table"
                        '
                        Dim xTbl As Table = xEnt
                        ' Only the table's insertion position changes Z; its cells are not
                        ' touched.
                        xTbl.Position = New Point3d(xTbl.Position.X, xTbl.Position.Y, xElevPmtDblRes.Value)
                        '
                    Case Is = "FeatureControlFrame"
                        '
                        Dim xTol As FeatureControlFrame = xEnt
                        ' The tolerance frame is moved through its Location point.
                        xTol.Location = New Point3d(xTol.Location.X, xTol.Location.Y, xElevPmtDblRes.Value)
                        '
                    Case Is = "Trace"
                        '
                        Dim xTrc As Trace = xEnt
                        ' A trace, like a solid, has four corner points, indexed 0 to 3.
                        Dim xPS As Point3d
                        Dim xPE As Point3d
                        For xInt As Integer = 0 To 3
                            xPS = xTrc.GetPointAt(xInt)
                            xPE = New Point3d(xPS.X, xPS.Y, xElevPmtDblRes.Value)
                            ' The point is written back at the same index it was read from, so the
                            ' corner order is kept.
                            xTrc.SetPointAt(xInt, xPE)
                        Next
                        '
                    Case Is = "DBText"
                        '
                        Dim xTxt As DBText = xEnt
                        ' Single-line text is moved by Position only.
                        xTxt.Position = New Point3d(xTxt.Position.X, xTxt.Position.Y, xElevPmtDblRes.Value)
                        '
                    Case Else
                        ' do nothing
                        '
                End Select
                '
            Next
            '
            xTrans.Commit()
            '
        End Using 'xTrans As Transaction = ActDbs.TransactionManager.StartTransaction
        '
    End Sub

End Module
