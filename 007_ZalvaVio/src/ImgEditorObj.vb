' Loads the bitmap file behind a raster image placed in a CAD drawing, draws drawing entities onto
' an in-memory copy in pixel coordinates, and writes the result out as a new image file. The
' constructor opens the image reference and its definition, copies the file into a bitmap and
' binds an antialiased Graphics to it, but only for the five listed extensions. Otherwise IsValid
' stays False, and every drawing method and Save return without doing anything. DrawObjects
' chooses a pen per entity and sends each one to DrawObject, to DrawVectors or to an
' explode-and-draw path, while EraseArea paints regions white. Save writes the bitmap under a new
' name, and Dispose releases the pen, graphics, bitmap and both opened database objects.
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports DotNetSupp
Imports System.Drawing.Drawing2D
Imports Teigha

Public Class ImgEditorObj : Implements IDisposable
  '====================================================================================================
  Private _ImgRef As RasterImage
  ''' <summary>
  ''' Definition opened from the reference; its ActiveFileName is both the file loaded in the
  ''' constructor and the name Save derives the new file from.
  ''' </summary>
  Private _ImgDef As RasterImageDef
  ''' <summary>
  ''' Pixels per drawing unit vertically, used to size text; a 1000 px tall image placed 50 units
  ''' high gives 20, so 2.5-unit text becomes a 50 px font.
  ''' </summary>
  Private _HgtFac As Double
  Private _WidFac As Double
  ''' <summary>
  ''' Starts as a 1x1 placeholder so that Dispose can always dispose it, even when the constructor
  ''' rejected the file.
  ''' </summary>
  Private _WrkBmp As New Bitmap(1, 1)
  ''' <summary>
  ''' Graphics bound to _WrkBmp through which all drawing goes; Nothing when the image was not
  ''' loaded.
  ''' </summary>
  Private _GraSys As Graphics
  Private _GraPen As Pen
  Private _Disposed As Boolean = False
  '====================================================================================================
  Private _PenCol As Color
  Private _PenWid As Single = 1
  '====================================================================================================
  Private ValFilTyp As New List(Of String)(New String() {".BMP", ".GIF", ".JPG", ".PNG", ".TIF"})
  Private _ValImg As Boolean = False
  '====================================================================================================
  Public ReadOnly Property IsValid As Boolean
    Get
      Return _ValImg
    End Get
  End Property
  '====================================================================================================
  Public Sub New(ByVal RefOid As ObjectId)
    ' The reference and definition stay open for this object's lifetime and are disposed in
    ' Dispose.
    _ImgRef = RefOid.GetObject(OpenMode.ForRead)
    _ImgDef = _ImgRef.ImageDefId.GetObject(OpenMode.ForRead)
    Dim FilNam As String = _ImgDef.ActiveFileName
    ' A name with no extension yields an empty extension and is rejected, leaving the object
    ' invalid.
    If ValFilTyp.Contains(IO.Path.GetExtension(FilNam.ToUpper)) Then
      Dim SrcBmp As Bitmap = Image.FromFile(FilNam)
      ' Copying into a new Bitmap produces a 32bpp ARGB image that Graphics.FromImage accepts even
      ' for indexed sources such as GIF, and lets the source be disposed so its file lock is
      ' released.
      _WrkBmp = New Bitmap(SrcBmp)
      _GraSys = Graphics.FromImage(_WrkBmp)
      _GraSys.SmoothingMode = SmoothingMode.AntiAlias
      _GraSys.TextRenderingHint = Text.TextRenderingHint.AntiAlias
      _GraPen = New Pen(Color.Black, _PenWid)
      SrcBmp.Dispose()
      _HgtFac = _ImgDef.Size.Y / _ImgRef.Height
      _WidFac = _ImgDef.Size.X / _ImgRef.Width
      _PenCol = Color.Black
      ' Set last, so an exception in any earlier step leaves the object invalid.
      _ValImg = True
    End If
  End Sub
  '====================================================================================================
  Public Property PenColor As Color
    Get
      Return _PenCol
    End Get
    Set(value As Color)
      _PenCol = value
      ' Rebuilds the pen so the next draw uses the new colour; DrawObjects overwrites colour and
      ' width per entity, so these properties only hold for direct calls to DrawObject and
      ' DrawVectors.
      _GraPen = New Pen(_PenCol, _PenWid)
    End Set
  End Property
  '====================================================================================================
  Public Property PenWidth As Single
    Get
      Return _PenWid
    End Get
    Set(value As Single)
      _PenWid = value
      _GraPen = New Pen(_PenCol, _PenWid)
    End Set
  End Property
  '====================================================================================================
  Public Sub Save()
    If _ValImg = True Then
      Dim DwgFul As String = ""
      DwgFul = _ImgDef.ActiveFileName
      ' The current file name and the newly derived name are each posted to PostImageUpdate before
      ' the bitmap is written by stream to the new name and SetBitmap is called with it.
      PostImageUpdate(_ImgDef.ObjectId, DwgFul)
      Dim NewImg As String = NewImageName(DwgFul)
      PostImageUpdate(_ImgDef.ObjectId, NewImg)
      GenImage.SaveByStream(_WrkBmp, NewImg)
      SetBitmap(_ImgDef, NewImg)
    End If
  End Sub
  '====================================================================================================
  Protected Overridable Overloads Sub Dispose(ByVal Disposing As Boolean)
    ' The guard makes repeated Dispose calls no-ops.
    If Not _Disposed Then
      If Disposing Then
        ' Pen and Graphics are Nothing when the file type was rejected, while the bitmap,
        ' reference and definition are always assigned.
        If _GraPen IsNot Nothing Then _GraPen.Dispose()
        If _GraSys IsNot Nothing Then _GraSys.Dispose()
        _WrkBmp.Dispose()
        _ImgRef.Dispose()
        _ImgDef.Dispose()
      End If
    End If
    _Disposed = True
  End Sub
  '====================================================================================================
  Public Overloads Sub Dispose() Implements IDisposable.Dispose
    '--------------------------------------------------------------------------------------------------
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub
  '====================================================================================================
  Public Sub DrawObjects(ByVal OidLst As List(Of ObjectId), ByVal DrwCol As String)
    If _ValImg Then
      For Each OneOid As ObjectId In OidLst
        Dim WrkEnt As Entity = OneOid.GetObject(OpenMode.ForRead)
        ' Width comes from the entity's lineweight; values WeightToPixel does not list fall back
        ' to 1.
        _PenWid = WeightToPixel(WrkEnt.LineWeight)
        ' "B" forces black; "W" draws white one pixel wider than the mapped weight, so 0.35 mm
        ' gives 2 and then 3; "O" uses the entity's own colour; any other code keeps the colour
        ' left from the previous entity or the PenColor property.
        Select Case DrwCol
          Case "B"
            _PenCol = Color.Black
          Case "W"
            _PenCol = Color.White
            _PenWid += 1
          Case "O"
            _PenCol = SupExtEntity.TrueColor(WrkEnt)
            ' A pure white entity colour is drawn black instead.
            If _PenCol.R = 255 AndAlso _PenCol.G = 255 AndAlso _PenCol.B = 255 Then
              _PenCol = Color.Black
            End If
        End Select
        If _GraPen IsNot Nothing Then _GraPen.Dispose()
        _GraPen = New Pen(_PenCol, _PenWid)
        ' Dispatch uses the exact runtime type name, so derived types fall to Case Else.
        Select Case WrkEnt.GetType.Name
          Case "BlockReference"
            ' Each piece of the exploded block goes through DrawObject, which has no case for
            ' nested BlockReference, Ellipse or Face, so those pieces are not drawn.
            Dim WrkLst As List(Of Entity) = SupExtBlockRef.ExplodedObjects(WrkEnt, False)
            For Each OneObj As DBObject In WrkLst
              DrawObject(OneObj)
            Next
            For Each OneObj As DBObject In WrkLst
              OneObj.Dispose()
            Next
          Case "Arc", "Circle", "Line", "RasterImage", "Solid", "DBText", "Spline"
            DrawObject(WrkEnt)
          Case "Ellipse", "Face", "Polyline"
            ' These types are approximated by a point list joined with straight segments; a
            ' Polyline drawn here does not get the closing segment that DrawObject adds.
            Dim WrkPts As List(Of Point3d) = SupExtEntity.Points(WrkEnt, -1)
            DrawVectors(WrkPts)
          Case Else
            ' Any other type is exploded one level and its pieces drawn; explode failures are
            ' swallowed and reported only while a debugger is attached.
            Try
              Dim EntCol As New DBObjectCollection : WrkEnt.Explode(EntCol)
              If EntCol.Count > 0 Then
                For Each ChkObj As DBObject In EntCol
                  DrawObject(ChkObj)
                Next
                For Each ChkObj As DBObject In EntCol
                  ChkObj.Dispose()
                Next
              End If
            Catch ex As Exception
              If Debugger.IsAttached Then
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Object Type: " & WrkEnt.GetType.Name, True)
              End If
            End Try
        End Select
      Next
    End If
  End Sub
  '====================================================================================================
  Public Sub DrawObject(ByVal DrwObj As DBObject)
    ' Line and Polyline gather WrkPts and Solid gathers SolPts for the drawing step after the
    ' Select; every other case draws immediately.
    If Not _ValImg Then Exit Sub
    Dim WrkPts As New List(Of Point)
    Dim SolPts As New List(Of Point)
    Select Case DrwObj.GetType.Name
      Case "Arc"
        ' A full circle with the arc's centre and radius supplies the bounding box that GDI+
        ' DrawArc needs; corner 1 is the rectangle origin, height comes from corners 0 and 1, and
        ' width from corners 1 and 2.
        Using NewCir As New Circle, NewArc As Arc = DrwObj
          NewCir.Center = NewArc.Center
          NewCir.Radius = NewArc.Radius
          Dim BPtLst As List(Of Point3d) = SupExtExtents3d.Points2D(NewCir.GeometricExtents)
          Dim PxlLst As List(Of Point) = SupExtRasterRef.PixelCoords(_ImgRef, BPtLst)
          Dim HgtCum% = Math.Abs(PxlLst(1).Y - PxlLst(0).Y)
          Dim WidCum% = Math.Abs(PxlLst(2).X - PxlLst(1).X)
          Dim Recl As New Rectangle(PxlLst(1).X, PxlLst(1).Y, WidCum, HgtCum)
          ' GDI+ angles run clockwise with Y down, so the arc is swept clockwise starting from its
          ' end angle; a converted 100 plus 270 gives 370, which wraps to 10, while exactly 360 is
          ' kept.
          Dim SngSta As Single = GenMath.Math2Azimuth(NewArc.EndAngle) + 270
          SngSta = IIf(SngSta > 360, SngSta - 360, SngSta)
          Dim SngExt As Single = GenConvert.Rad2Deg(NewArc.TotalAngle)
          _GraSys.DrawArc(_GraPen, Recl, SngSta, SngExt)
        End Using
      Case "Circle"
        ' Drawn as an ellipse in the pixel box, which is only round when the horizontal and
        ' vertical pixel scales match.
        Using NewCir As Circle = DrwObj
          Dim BPtLst As List(Of Point3d) = SupExtExtents3d.Points2D(NewCir.GeometricExtents)
          Dim PxlLst As List(Of Point) = SupExtRasterRef.PixelCoords(_ImgRef, BPtLst)
          Dim HgtCum% = Math.Abs(PxlLst(1).Y - PxlLst(0).Y)
          Dim WidCum% = Math.Abs(PxlLst(2).X - PxlLst(1).X)
          Dim Recl As New Rectangle(PxlLst(1).X, PxlLst(1).Y, WidCum, HgtCum)
          _GraSys.DrawEllipse(_GraPen, Recl)
        End Using
      Case "Line"
        Using NewEnt As Line = DrwObj
          WrkPts.Add(SupExtRasterRef.PixelCoord(_ImgRef, NewEnt.StartPoint))
          WrkPts.Add(SupExtRasterRef.PixelCoord(_ImgRef, NewEnt.EndPoint))
        End Using
      Case "Polyline"
        Using NewPol As Polyline = DrwObj
          ' Only vertex positions are read, so bulged segments are drawn as straight chords.
          For Idx% = 0 To NewPol.NumberOfVertices - 1
            WrkPts.Add(SupExtRasterRef.PixelCoord(_ImgRef, NewPol.GetPoint3dAt(Idx)))
          Next
          ' A closed polyline repeats its first point to draw the closing segment.
          If NewPol.Closed Then WrkPts.Add(WrkPts(0))
        End Using
      Case "RasterImage"
        Using NewRas As RasterImage = DrwObj
          ' The image is exported to a temporary BMP by making it the implied selection, exporting
          ' the active selection set and then clearing the selection; ".BMP" is stripped because
          ' Export takes the name and type separately.
          Dim SavFil As String = IO.Path.GetTempPath & "TEMPFILE.BMP"
          Dim AcadApp As Object = Bricscad.ApplicationServices.Application.AcadApplication
          Dim ObjArr(0) As ObjectId : ObjArr(0) = NewRas.ObjectId
          Dim SS As Object
          SupExtEditor.ActEdt.SetImpliedSelection(ObjArr)
          SS = Bricscad.ApplicationServices.Application.AcadApplication.ActiveDocument.ActiveSelectionSet
          Bricscad.ApplicationServices.Application.AcadApplication.ActiveDocument.Export(SavFil.Replace(".BMP", ""), "BMP", SS)
          SS.Delete()
          SS = Nothing
          SupExtEditor.ActEdt.SetImpliedSelection(New ObjectId() {})
          If IO.File.Exists(SavFil) Then
            ' The export is placed using corners 1 and 3 of the current view window converted to
            ' pixels, with the editor background colour made transparent.
            Dim BPtLst As List(Of Point3d) = SupExtEditor.CurrWindow(SupExtEditor.ActEdt)
            Dim PtAs1 As Point = SupExtRasterRef.PixelCoord(_ImgRef, BPtLst(1))
            Dim PtAs3 As Point = SupExtRasterRef.PixelCoord(_ImgRef, BPtLst(3))
            Dim ImgNew As Bitmap = Image.FromFile(SavFil)
            ImgNew.MakeTransparent(SupExtEditor.BackColor(SupExtEditor.ActEdt))
            Dim WidCum% = PtAs3.X - PtAs1.X
            Dim HgtCum% = PtAs3.Y - PtAs1.Y
            Dim ImgSrc As New Rectangle(0, 0, ImgNew.Width, ImgNew.Height)
            Dim ImgDst As New Rectangle(PtAs1.X, PtAs1.Y, WidCum, HgtCum)
            ' These quality settings stay on _GraSys and affect all later drawing.
            _GraSys.InterpolationMode = InterpolationMode.HighQualityBicubic
            _GraSys.CompositingQuality = CompositingQuality.HighQuality
            _GraSys.DrawImage(ImgNew, ImgDst, ImgSrc, GraphicsUnit.Pixel)
            ImgNew.Dispose()
          End If
        End Using
      Case "Solid"
        '--------------------------------------------------------------------------------------------------
        '--#Solid#-----------------------------------------------------------------------------------------
        '--------------------------------------------------------------------------------------------------
        Dim NewSol As Solid = DrwObj
        ' Solid vertices 2 and 3 are stored in crossed order, so they are added as 0, 1, 3, 2 to
        ' form a proper polygon outline.
        SolPts.Add(SupExtRasterRef.PixelCoord(_ImgRef, NewSol.GetPointAt(0)))
        SolPts.Add(SupExtRasterRef.PixelCoord(_ImgRef, NewSol.GetPointAt(1)))
        SolPts.Add(SupExtRasterRef.PixelCoord(_ImgRef, NewSol.GetPointAt(3)))
        SolPts.Add(SupExtRasterRef.PixelCoord(_ImgRef, NewSol.GetPointAt(2)))
      Case "Spline"
        Using NewSpl As Spline = DrwObj
          ' Only splines with fit data are drawn, as a cardinal curve through the fit points;
          ' control-point-only splines draw nothing.
          If NewSpl.HasFitData = True Then
            Dim FitLst As New List(Of Point)
            For Idx% = 0 To NewSpl.NumFitPoints - 1
              FitLst.Add(SupExtRasterRef.PixelCoord(_ImgRef, NewSpl.GetFitPointAt(Idx)))
            Next
            If NewSpl.Closed = False Then
              _GraSys.DrawCurve(_GraPen, FitLst.ToArray)
            Else
              _GraSys.DrawClosedCurve(_GraPen, FitLst.ToArray)
            End If
          End If
        End Using
      Case "DBText"
        Using NewTxt As DBText = DrwObj
          Dim PrmLst As List(Of Point3d) = SupExtText.Boundary(NewTxt)
          ' Boundary corner 1 is the anchor, later moved 7 px up and left.
          Dim PtAs1 As Point = SupExtRasterRef.PixelCoords(_ImgRef, PrmLst)(1)
          ' Font takes this size in pixels.
          Dim SngSiz As Single = NewTxt.Height * _HgtFac
          Using NewRec As TextStyleTableRecord = NewTxt.TextStyleId.GetObject(OpenMode.ForRead)
            Dim StrFam As String = NewRec.Font.TypeFace
            ' An empty typeface falls back to "MS Sans Serif".
            StrFam = IIf(GenStrings.IsValid(StrFam), StrFam, "MS Sans Serif")
            Dim FntSty As FontStyle = FontStyle.Regular
            If NewRec.Font.Bold = True And NewRec.Font.Italic = False Then
              FntSty = FontStyle.Bold
            ElseIf NewRec.Font.Bold = False And NewRec.Font.Italic = True Then
              FntSty = FontStyle.Italic
            ElseIf NewRec.Font.Bold = True And NewRec.Font.Italic = True Then
              FntSty = FontStyle.Bold Or FontStyle.Italic
            End If
            Dim FntObj As New Font(StrFam, SngSiz, FntSty, GraphicsUnit.Pixel)
            Dim FntBrs As New SolidBrush(_PenCol)
            PtAs1 = New Point(PtAs1.X - 7, PtAs1.Y - 7)    '--Nudge
            Dim SngAzi# = SupExtMath.Azimuth(PrmLst(1), PrmLst(2))
            ' An azimuth of 90 for edge 1→2 means unrotated text; otherwise the text is drawn at a
            ' translated origin rotated by azimuth plus 270, so an azimuth of 45 gives 315, and
            ' the transform is reset so later drawing is not rotated.
            If GenDouble.FuzzEqual(SngAzi, 90, 0.00000001) Then
              _GraSys.DrawString(NewTxt.TextString, FntObj, FntBrs, PtAs1)
            Else
              Dim SngRot# = SngAzi + 270
              _GraSys.TranslateTransform(GenInteger.ToSingle(PtAs1.X), GenInteger.ToSingle(PtAs1.Y))
              _GraSys.RotateTransform(GenDouble.ToSingle(SngRot))
              _GraSys.DrawString(NewTxt.TextString, FntObj, FntBrs, New PointF())
              _GraSys.ResetTransform()
            End If
            FntBrs.Dispose()
            FntObj.Dispose()
          End Using
        End Using
      Case Else
    End Select
    ' Consecutive points are joined, so a single point draws nothing; solids are filled in the
    ' current pen colour.
    If WrkPts.Count > 0 Then
      For Idx% = 0 To WrkPts.Count - 2
        _GraSys.DrawLine(_GraPen, WrkPts(Idx + 0), WrkPts(Idx + 1))
      Next
    ElseIf SolPts.Count > 0 Then
      Using FilBrs As New SolidBrush(_PenCol)
        _GraSys.FillPolygon(FilBrs, SolPts.ToArray)
      End Using
    End If
  End Sub
  ''' <summary>
  ''' Maps lineweights in hundredths of a millimetre to pixel widths, for example 0.50 mm to 3 and
  ''' 2.11 mm to 13; unlisted values return 1.
  ''' </summary>
  Private Function WeightToPixel(ByVal ChkWgt As LineWeight) As Single
    Dim RetVal As Single = 1
    Select Case ChkWgt
      Case LineWeight.LineWeight000
        RetVal = 1
      Case LineWeight.LineWeight005
        RetVal = 1
      Case LineWeight.LineWeight009
        RetVal = 1
      Case LineWeight.LineWeight013
        RetVal = 1
      Case LineWeight.LineWeight015
        RetVal = 1
      Case LineWeight.LineWeight018
        RetVal = 1
      Case LineWeight.LineWeight020
        RetVal = 1
      Case LineWeight.LineWeight025
        RetVal = 2
      Case LineWeight.LineWeight030
        RetVal = 2
      Case LineWeight.LineWeight035
        RetVal = 2
      Case LineWeight.LineWeight040
        RetVal = 2
      Case LineWeight.LineWeight050
        RetVal = 3
      Case LineWeight.LineWeight053
        RetVal = 3
      Case LineWeight.LineWeight060
        RetVal = 3
      Case LineWeight.LineWeight070
        RetVal = 4
      Case LineWeight.LineWeight080
        RetVal = 4
      Case LineWeight.LineWeight090
        RetVal = 5
      Case LineWeight.LineWeight100
        RetVal = 6
      Case LineWeight.LineWeight106
        RetVal = 6
      Case LineWeight.LineWeight120
        RetVal = 7
      Case LineWeight.LineWeight140
        RetVal = 9
      Case LineWeight.LineWeight158
        RetVal = 11
      Case LineWeight.LineWeight200
        RetVal = 12
      Case LineWeight.LineWeight211
        RetVal = 13
    End Select
    Return RetVal
  End Function
  '====================================================================================================
  Public Sub DrawVectors(ByVal PntLst As List(Of Point3d))
    If _ValImg Then
      Dim PxlLst As New List(Of Point)(PntLst.Count)
      For Each OnePt As Point3d In PntLst
        PxlLst.Add(SupExtRasterRef.PixelCoord(_ImgRef, OnePt))
      Next
      For Idx% = 0 To PxlLst.Count - 2
        _GraSys.DrawLine(_GraPen, PxlLst(Idx + 0), PxlLst(Idx + 1))
      Next
    End If
  End Sub
  '====================================================================================================
  Public Sub EraseArea(ByVal PntLst As List(Of Point3d))
    If _ValImg Then
      Dim PxlLst As New List(Of Point)(PntLst.Count)
      For Each OnePt As Point3d In PntLst
        PxlLst.Add(SupExtRasterRef.PixelCoord(_ImgRef, OnePt))
      Next
      ' Fills with white regardless of the pen colour; FillPolygon closes the polygon itself.
      _GraSys.FillPolygon(Brushes.White, PxlLst.ToArray)
    End If
  End Sub
  '====================================================================================================
End Class
