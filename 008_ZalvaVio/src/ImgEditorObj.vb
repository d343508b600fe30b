' Draws drawing entities onto a copy of a raster image's source bitmap and writes the result out
' as a new image file for that image's definition. The constructor opens the image reference and
' its definition, loads the source file into a working bitmap with a GDI+ Graphics, and sets
' IsValid only for the listed file types. DrawObjects picks a pen per entity and dispatches by
' type name to DrawObject, DrawVectors or an explode-and-draw fallback; every path converts
' drawing points to pixels through SupGenRasterRef against the same image reference. Save writes
' the edited bitmap, and Dispose releases the pen, the graphics, the bitmap and the opened
' database objects.
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Public Class ImgEditorObj
    Implements IDisposable

    Private _ImgRef As RasterImage
    Private _ImgDef As RasterImageDef
    ''' <summary>
    ''' Pixels per drawing unit vertically, the image's pixel height divided by the reference's
    ''' height in the drawing; e.g. a 2000 px tall image placed 500 units high gives 4, so text 2.5
    ''' units high becomes a 10 px font.
    ''' </summary>
    Private _HgtFac As Double
    ''' <summary>
    ''' Horizontal counterpart of _HgtFac, the pixel width divided by the reference width.
    ''' </summary>
    Private _WidFac As Double
    ''' <summary>
    ''' Starts as a 1x1 placeholder so Dispose has a bitmap to release even when no image was
    ''' loaded.
    ''' </summary>
    Private _WrkBmp As New Bitmap(1, 1)
    Private _GraSys As Graphics
    Private _GraPen As Pen
    Private _Disposed As Boolean = False
    Private _PenCol As Drawing.Color
    Private _PenWid As Single = 1
    ''' <summary>
    ''' Compared with the upper-cased extension of the source file name, so case does not matter,
    ''' but an extension not listed here (such as ".JPEG") leaves the object invalid.
    ''' </summary>
    Private ValFilTyp As New List(Of String)({".BMP", ".GIF", ".JPG", ".PNG", ".TIF"})
    ''' <summary>
    ''' Set only at the end of a successful constructor load; the drawing methods that check it do
    ''' nothing while it is False.
    ''' </summary>
    Private _ValImg As Boolean = False

    '---------------------------------------------------------------
    Public Sub DrawObjects(OidLst As List(Of ObjectId), DrwCol As String)
        If _ValImg Then
            For Each TogObjId As ObjectId In OidLst
                Dim CurObj As Entity = TogObjId.GetObject(OpenMode.ForRead)
                ' Pen width and colour are recomputed for every entity, so any earlier PenColor or
                ' PenWidth setting is overwritten here.
                _PenWid = WeightToPixel(CurObj.LineWeight)
                Select Case DrwCol
                    Case "B" : _PenCol = Color.Black
                    ' White strokes are one pixel wider than the line weight alone would give.
                    Case "W" : _PenCol = Color.White : _PenWid += 1
                    ' The entity's own colour is used, except that pure white is drawn as black.
                    Case "O" : _PenCol = SupGenEntity.TrueColor(CurObj) : If _PenCol.R = 255 AndAlso _PenCol.G = 255 AndAlso _PenCol.B = 255 Then _PenCol = Color.Black
                End Select
                ' The previous pen is released before a new one replaces it for this entity.
                If _GraPen IsNot Nothing Then _GraPen.Dispose()
                _GraPen = New Drawing.Pen(_PenCol, _PenWid)

                ' Matching is on the exact runtime class name, so a subclass of a listed type
                ' falls through to the explode branch.
                Select Case CurObj.GetType.Name
                    Case "BlockReference"
                        Dim CurBlk As BlockReference = CurObj
                        ' The block is expanded into separate entities by the helper; each piece
                        ' is drawn with the pen chosen for the block reference, then disposed.
                        Dim ExpObjs As List(Of Entity) = SupGenBlockRef.ExplodedObjects(CurBlk, False)
                        For Each CurObj2 As DBObject In ExpObjs
                            DrawObject(CurObj2)
                        Next
                        For Each ExpObjX As DBObject In ExpObjs
                            ExpObjX.Dispose()
                        Next
                    Case "Arc"
                        DrawObject(CurObj)
                    Case "Circle"
                        DrawObject(CurObj)
                    Case "Line"
                        DrawObject(CurObj)
                    Case "RasterImage"
                        DrawObject(CurObj)
                    Case "Solid"
                        DrawObject(CurObj)
                    Case "DBText"
                        DrawObject(CurObj)
                    Case "Spline"
                        DrawObject(CurObj)
                    Case "Ellipse", "Face", "Polyline"
                        ' These types are drawn as straight segments through the point list
                        ' returned by the helper, not through DrawObject.
                        Dim CurVecs As List(Of Point3d) = SupGenEntity.Points(CurObj, -1)
                        DrawVectors(CurVecs)
                    Case Else
                        ' Any other type is exploded into simpler entities and each is drawn;
                        ' types that fail to explode are skipped and only reported in the editor
                        ' when a debugger is attached.
                        Try
                            Dim ExpObjs As New DBObjectCollection
                            CurObj.Explode(ExpObjs)
                            If ExpObjs.Count > 0 Then
                                For Each CurObj2 As DBObject In ExpObjs
                                    DrawObject(CurObj2)
                                Next
                                For Each CurObj2 As DBObject In ExpObjs
                                    CurObj2.Dispose()
                                Next
                            End If
                        Catch ex As Exception
                            If System.Diagnostics.Debugger.IsAttached Then
                                SupGenEditor.EchoString(SupGenEditor.ActEdt, "DS> Object Type: " & CurObj.GetType.Name, True)
                            End If
                        End Try
                End Select
            Next

        End If
    End Sub

    '---------------------------------------------------------------
    Public Sub DrawObject(DrwObj As DBObject)
        ' Lines and polylines collect pixel points here, solids collect corners in SolCrns, and
        ' both are drawn after the Select; the other cases draw immediately. DrawObject does not
        ' check _ValImg, so it needs a loaded image (IsValid True) before it is called.
        Dim DrwVecs As New List(Of Drawing.Point)
        Dim SolCrns As New List(Of Drawing.Point)

        Select Case DrwObj.GetType.Name
            Case "Arc"
                ' GDI+ arcs are described by the bounding rectangle of the whole ellipse, so a
                ' full circle with the arc's centre and radius is built only to get that square.
                Using CurCir As New Circle
                    Using CurArc As Arc = DrwObj
                        CurCir.Center = CurArc.Center
                        CurCir.Radius = CurArc.Radius
                        ' get the Pixel Rectangle 
                        Dim ObjPnts As List(Of Point3d) = SupGenExtents3d.Points2D(CurCir.GeometricExtents)
                        Dim PixPnts As List(Of Point) = SupGenRasterRef.PixelCoords(_ImgRef, ObjPnts)
                        ' Entries 0 to 2 of the pixel corner list are used as consecutive corners,
                        ' with entry 1 serving as the rectangle's top-left corner.
                        Dim PixHgt As Integer = Math.Abs(PixPnts.Item(1).Y - PixPnts.Item(0).Y)
                        Dim PixWid As Integer = Math.Abs(PixPnts.Item(2).X - PixPnts.Item(1).X)
                        Dim ExtRect As Rectangle = New Rectangle(PixPnts.Item(1).X, PixPnts.Item(1).Y, PixWid, PixHgt)
                        ' The arc is started from its end angle and swept clockwise, the GDI+
                        ' direction, through the arc's total angle. If the conversion returns 100,
                        ' the start becomes 370 and is wrapped to 10; a result of exactly 360 is
                        ' left unwrapped.
                        Dim ArcSta As Single = SupGenMath.Math2Azimuth(CurArc.EndAngle) + 270
                        ArcSta = IIf(ArcSta > 360, ArcSta - 360, ArcSta)
                        Dim ArcRad As Single = SupGenConvert.Rad2Deg(CurArc.TotalAngle)
                        _GraSys.DrawArc(_GraPen, ExtRect, ArcSta, ArcRad)
                    End Using
                End Using
            Case "Circle"
                Using CurCir As Circle = DrwObj
                    ' get the Pixel Rectangle 
                    Dim ObjPnts As List(Of Point3d) = SupGenExtents3d.Points2D(CurCir.GeometricExtents)
                    Dim PixPnts As List(Of Point) = SupGenRasterRef.PixelCoords(_ImgRef, ObjPnts)
                    Dim PixHgt As Integer = Math.Abs(PixPnts.Item(1).Y - PixPnts.Item(0).Y)
                    Dim PixWid As Integer = Math.Abs(PixPnts.Item(2).X - PixPnts.Item(1).X)
                    Dim ExtRect As Rectangle = New Rectangle(PixPnts.Item(1).X, PixPnts.Item(1).Y, PixWid, PixHgt)
                    _GraSys.DrawEllipse(_GraPen, ExtRect)
                End Using
            Case "Line"
                Using CurLine As Line = DrwObj
                    DrwVecs.Add(SupGenRasterRef.PixelCoord(_ImgRef, CurLine.StartPoint))
                    DrwVecs.Add(SupGenRasterRef.PixelCoord(_ImgRef, CurLine.EndPoint))
                End Using
            Case "Polyline"
                Using CurPoly As Polyline = DrwObj
                    For VecNdx As Integer = 0 To CurPoly.NumberOfVertices - 1
                        DrwVecs.Add(SupGenRasterRef.PixelCoord(_ImgRef, CurPoly.GetPoint3dAt(VecNdx)))
                    Next
                    ' A closed polyline gets its first pixel point repeated at the end, so the
                    ' shared segment loop draws the closing edge.
                    If CurPoly.Closed Then DrwVecs.Add(DrwVecs.Item(0))
                End Using
            Case "RasterImage"
                ' add image to background
                Using CurImg As RasterImage = DrwObj

                    '  buffer to Tempfile.bmp in temp file
                    Dim BufFil As String = System.IO.Path.GetTempPath & "TEMPFILE.BMP"
                    ' The editor's implied selection is cleared before the buffer file is read.
                    SupGenEditor.ActEdt.SetImpliedSelection(New ObjectId() {})
                    ' process the buffer file
                    If System.IO.File.Exists(BufFil) Then
                        ' The current view window is mapped to pixels using corners 1 and 3, which
                        ' give the top-left and bottom-right of the target rectangle.
                        Dim WrkRect As List(Of Point3d) = SupGenEditor.CurrWindow(SupGenEditor.ActEdt)
                        Dim TopLft As Point = SupGenRasterRef.PixelCoord(_ImgRef, WrkRect.Item(1))
                        Dim BotRgt As Point = SupGenRasterRef.PixelCoord(_ImgRef, WrkRect.Item(3))
                        Dim InsBmp As Bitmap = Image.FromFile(BufFil)
                        ' Pixels in the editor background colour become transparent, so only the
                        ' drawn content covers the working bitmap.
                        InsBmp.MakeTransparent(SupGenEditor.BackColor(SupGenEditor.ActEdt))
                        ' Despite the names, these are the target rectangle's width and height in
                        ' pixels.
                        Dim ImgOrg As Integer = BotRgt.X - TopLft.X
                        Dim ImgExt As Integer = BotRgt.Y - TopLft.Y
                        Dim SrcRect As New Rectangle(0, 0, InsBmp.Width, InsBmp.Height)
                        Dim TgtRect As Rectangle = New Rectangle(TopLft.X, TopLft.Y, ImgOrg, ImgExt)
                        _GraSys.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        _GraSys.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                        ' The whole buffer bitmap is stretched into the view-window rectangle,
                        ' using bicubic interpolation.
                        _GraSys.DrawImage(InsBmp, TgtRect, SrcRect, GraphicsUnit.Pixel)
                        InsBmp.Dispose()
                    End If
                End Using

            Case "Solid"
                Dim CurSol As Solid = DrwObj
                ' Solid corners are stored in crossed order, so taking them as 0, 1, 3, 2 gives
                ' the outline in perimeter order for FillPolygon; in a triangular solid, where the
                ' last two points coincide, the polygon has a repeated vertex.
                SolCrns.Add(SupGenRasterRef.PixelCoord(_ImgRef, CurSol.GetPointAt(0)))
                SolCrns.Add(SupGenRasterRef.PixelCoord(_ImgRef, CurSol.GetPointAt(1)))
                SolCrns.Add(SupGenRasterRef.PixelCoord(_ImgRef, CurSol.GetPointAt(3)))
                SolCrns.Add(SupGenRasterRef.PixelCoord(_ImgRef, CurSol.GetPointAt(2)))
            Case "Spline"
                Using CurSpl As Spline = DrwObj
                    ' Only splines with fit points are drawn, as a GDI+ cardinal curve through
                    ' those points; a spline defined only by control points produces nothing.
                    If CurSpl.HasFitData Then
                        Dim PixLst As New List(Of Point)
                        For PntNdx As Integer = 0 To CurSpl.NumFitPoints - 1
                            PixLst.Add(SupGenRasterRef.PixelCoord(_ImgRef, CurSpl.GetFitPointAt(PntNdx)))
                        Next
                        If Not CurSpl.Closed Then
                            _GraSys.DrawCurve(_GraPen, PixLst.ToArray)
                        Else
                            _GraSys.DrawClosedCurve(_GraPen, PixLst.ToArray)
                        End If

                    End If
                End Using
            Case "DBText"
                Using CurTxt As DBText = DrwObj
                    Dim TxtPnts As List(Of Point3d) = SupGenText.Boundary(CurTxt)
                    Dim FntLst As List(Of Point) = SupGenRasterRef.PixelCoords(_ImgRef, TxtPnts)
                    ' Entry 1 of the pixel boundary is the text anchor; it is moved 7 px up and
                    ' left before drawing.
                    Dim DrwPnt As Point = FntLst(1)
                    Dim DrwHgt As Single = CurTxt.Height * _HgtFac
                    Using TxtSty As TextStyleTableRecord = CurTxt.TextStyleId.GetObject(OpenMode.ForRead)
                        Dim FamNam As String = TxtSty.Font.TypeFace
                        ' Styles with no usable typeface name fall back to MS Sans Serif.
                        FamNam = IIf(SupGenStrings.IsValid(FamNam), FamNam, "MS Sans Serif")
                        Dim DrwFSt As FontStyle = FontStyle.Regular
                        ' Bold and italic flags from the text style combine into the GDI+ font
                        ' style; if neither is set it stays Regular.
                        If TxtSty.Font.Bold And Not TxtSty.Font.Italic Then
                            DrwFSt = FontStyle.Bold
                        ElseIf Not TxtSty.Font.Bold And TxtSty.Font.Italic Then
                            DrwFSt = FontStyle.Italic
                        ElseIf TxtSty.Font.Bold And TxtSty.Font.Italic Then
                            DrwFSt = FontStyle.Bold Or FontStyle.Italic
                        End If
                        Using DrwFnt As Font = New Font(FamNam, DrwHgt, DrwFSt, GraphicsUnit.Pixel), TxtBsh As New SolidBrush(_PenCol)
                        DrwPnt = New Point(DrwPnt.X - 7, DrwPnt.Y - 7)
                        ' The baseline direction is taken from boundary points 1 to 2. An azimuth
                        ' of 90, within 1e-8, is drawn unrotated; any other value rotates by
                        ' azimuth + 270 around the anchor, e.g. 100 gives 370, which is 10
                        ' degrees.
                        Dim TxtAzm As Double = SupExtMath.Azimuth(TxtPnts.Item(1), TxtPnts.Item(2))
                        If Not SupGenDouble.FuzzEqual(TxtAzm, 90, 0.00000001) Then
                            Dim ObjRot As Double = TxtAzm + 270
                            _GraSys.TranslateTransform(DrwPnt.X.ToSingle, DrwPnt.Y.ToSingle)
                            _GraSys.RotateTransform(ObjRot.ToSingle)
                            _GraSys.DrawString(CurTxt.TextString, DrwFnt, TxtBsh, 0.0F, 0.0F)
                            ' The transform is reset straight away so that later drawing calls are
                            ' not rotated.
                            _GraSys.ResetTransform()
                        Else
                            _GraSys.DrawString(CurTxt.TextString, DrwFnt, TxtBsh, DrwPnt)
                        End If
                        End Using
                    End Using
                End Using
        End Select

        If DrwVecs.Count > 0 Then
            ' Consecutive pixel points are joined; a single point draws nothing.
            For CntrPrt As Integer = 0 To DrwVecs.Count - 2
                _GraSys.DrawLine(_GraPen, DrwVecs.Item(CntrPrt + 0), DrwVecs.Item(CntrPrt + 1))
            Next
        ElseIf SolCrns.Count > 0 Then
            ' Solids are filled with the current pen colour and have no outline stroke.
            Using SolBsh As New SolidBrush(_PenCol)
                _GraSys.FillPolygon(SolBsh, SolCrns.ToArray)
            End Using
        End If


    End Sub
    '---------------------------------------------------------------
    Public Sub DrawVectors(PntLst As List(Of Point3d))
        If _ValImg Then
            ' Points are joined in order with no closing segment added, so a closed shape must
            ' repeat its first point in the list.
            Dim PntDat As New List(Of Point)(PntLst.Count)
            For Each PntVal As Point3d In PntLst
                PntDat.Add(SupGenRasterRef.PixelCoord(_ImgRef, PntVal))
            Next
            For CntrPrt As Integer = 0 To PntDat.Count - 2
                _GraSys.DrawLine(_GraPen, PntDat.Item(CntrPrt + 0), PntDat.Item(CntrPrt + 1))
            Next
        End If
    End Sub
    '---------------------------------------------------------------
    Public Sub EraseArea(PntLst As List(Of Point3d))

        If _ValImg Then
            Dim PntDat As New List(Of Point)(PntLst.Count)
            For Each PntVal As Point3d In PntLst
                PntDat.Add(SupGenRasterRef.PixelCoord(_ImgRef, PntVal))
            Next
            ' The polygon is painted white whatever the pen colour, so the area is blanked rather
            ' than drawn.
            _GraSys.FillPolygon(Brushes.White, PntDat.ToArray)
        End If

    End Sub
    Public ReadOnly Property IsValid As Boolean
        Get
            Return _ValImg
        End Get
    End Property
    '---------------------------------------------------------------
    Sub New(RefOid As ObjectId)
        MyBase.New()
        _ImgRef = RefOid.GetObject(OpenMode.ForRead)
        _ImgDef = _ImgRef.ImageDefId.GetObject(OpenMode.ForRead)
        If ValFilTyp.Contains(System.IO.Path.GetExtension(_ImgDef.SourceFileName.ToUpper)) Then
            ' The file is copied into a new bitmap and the loaded image is disposed below, so the
            ' source file is not kept open for the life of this object.
            Dim ImgBmp As Bitmap = Image.FromFile(_ImgDef.SourceFileName)
            _WrkBmp = New Bitmap(ImgBmp)
            _GraSys = Graphics.FromImage(_WrkBmp)
            _GraSys.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias


            _GraSys.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            _PenCol = Color.Black
            _GraPen = New Pen(_PenCol, _PenWid)
            ImgBmp.Dispose()
            _HgtFac = _ImgDef.Size.Y / _ImgRef.Height
            _WidFac = _ImgDef.Size.X / _ImgRef.Width
            _PenCol = Color.Black
            _ValImg = True
        End If
    End Sub
    '---------------------------------------------------------------
    Public Property PenColor As Drawing.Color
        Get
            Return _PenCol
        End Get
        Set(value As Drawing.Color)
            _PenCol = value
            ' Setting the colour builds a new pen at the current width; DrawObjects replaces it
            ' again for each entity.
            _GraPen = New Pen(_PenCol, _PenWid)
        End Set
    End Property
    '---------------------------------------------------------------
    Public Property PenWidth As Single
        Get
            Return _PenWid
        End Get
        Set(value As Single)
            _PenWid = value
            ' Changing the width rebuilds the pen with the current colour.
            _GraPen = New Pen(_PenCol, _PenWid)
        End Set
    End Property
    '---------------------------------------------------------------
    Public Sub Save()

        ' Nothing is written when no image was loaded.
        If _ValImg Then
            ' reset the reference
            ImgCmdUtils.PostImageUpdate(_ImgDef.ObjectId, _ImgDef.ActiveFileName)
            ' establish update name
            Dim NwFilNam As String = ImgCmdUtils.NewImageName(_ImgDef.ActiveFileName)
            ' set to update name
            ImgCmdUtils.PostImageUpdate(_ImgDef.ObjectId, NwFilNam)
            ' save data to update name
            SupGenImage.SaveByStream(_WrkBmp, NwFilNam)
            SupExtRasterDef.SetBitmap(_ImgDef, NwFilNam)
        End If
    End Sub
    '------------------------------------------------------------------------------------------
    Protected Overridable Sub Dispose(Disposing As Boolean)
        ' A repeated call does nothing; the flag is set even on the finalizer path, where managed
        ' objects are not touched.
        If Not _Disposed Then
            If Disposing Then
                ' code de allocatoin of item
                If _GraPen IsNot Nothing Then _GraPen.Dispose()
                If _GraSys IsNot Nothing Then _GraSys.Dispose()
                _WrkBmp.Dispose()
                ' The image reference and definition opened in the constructor are released here,
                ' so they must not be used after disposal.
                _ImgRef.Dispose()
                _ImgDef.Dispose()
            End If

        End If
        _Disposed = True
    End Sub
    '------------------------------------------------------------------------------------------
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Converts an entity line weight to a pen width in pixels; the enum names give hundredths of a
    ''' millimetre, e.g. LineWeight050 (0.50 mm) gives 3 px. Any weight not listed, such as ByLayer
    ''' or ByBlock, keeps the default of 1 px.
    ''' </summary>
    Private Function WeightToPixel(ChkWgt As LineWeight) As Single
        Dim PixVal As Single = 1
        Select Case ChkWgt
            Case LineWeight.LineWeight000 : PixVal = 1
            Case LineWeight.LineWeight005 : PixVal = 1
            Case LineWeight.LineWeight009 : PixVal = 1
            Case LineWeight.LineWeight013 : PixVal = 1
            Case LineWeight.LineWeight015 : PixVal = 1
            Case LineWeight.LineWeight018 : PixVal = 1
            Case LineWeight.LineWeight020 : PixVal = 1
            Case LineWeight.LineWeight025 : PixVal = 2
            Case LineWeight.LineWeight030 : PixVal = 2
            Case LineWeight.LineWeight035 : PixVal = 2
            Case LineWeight.LineWeight040 : PixVal = 2
            Case LineWeight.LineWeight050 : PixVal = 3
            Case LineWeight.LineWeight053 : PixVal = 3
            Case LineWeight.LineWeight060 : PixVal = 3
            Case LineWeight.LineWeight070 : PixVal = 4
            Case LineWeight.LineWeight080 : PixVal = 4
            Case LineWeight.LineWeight090 : PixVal = 5
            Case LineWeight.LineWeight100 : PixVal = 6
            Case LineWeight.LineWeight106 : PixVal = 6
            Case LineWeight.LineWeight120 : PixVal = 7
            Case LineWeight.LineWeight140 : PixVal = 9
            Case LineWeight.LineWeight158 : PixVal = 11
            Case LineWeight.LineWeight200 : PixVal = 12
            Case LineWeight.LineWeight211 : PixVal = 13
        End Select
        WeightToPixel = PixVal


    End Function

End Class
