' Turns one page of a PDF into a list of drawing records. ReadFile walks the objects PDF4NET
' extracts from the page and converts them by kind: images become saved bitmap files placed by
' DsImageX records, paths become DsHatchX fills and DsPolylineX strokes (or DsCircleX and DsArcX
' when round shapes are detected), and text becomes DsMtextX. Optional passes then run in a fixed
' order on the collected list: image tiles are stitched, first horizontally and then vertically;
' Tesseract reads words out of the images; imagvect.exe replaces the images with block inserts;
' and stacked text lines are joined into paragraphs. PdfProcSpecs switches each step on or off,
' and the image passes run only after at least one image was saved. Y is negated throughout,
' turning the page's top-down display space into a Y-up drawing space.
Imports System.IO
Imports DotNetSupp
Imports GenTypeDef
Imports O2S.Components.PDF4NET.PageObjects
Imports O2S.Components.PDF4NET.Graphics
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.PDFFile
Imports O2S.Components.PDF4NET.Graphics.ColorSpaces
Imports System.Drawing
Imports System.Drawing.Imaging

Public Module PdfReader
    ''' <summary>
    ''' One text fragment's position together with an index into some text collection; the
    ''' constructor stores the index and starts both coordinates at zero.
    ''' </summary>
    Structure TextFrag
        Dim VerPos As Double
        Dim HorPos As Double
        Dim MtxInd As Integer

        Public Sub New(IndVal As Integer)
            Me.VerPos = 0.0
            Me.HorPos = 0.0
            Me.MtxInd = IndVal
        End Sub
    End Structure


    ''' <summary>
    ''' One word recognised by OCR, already scaled into drawing units relative to its image. TopLft
    ''' and BotRgt carry negated pixel Y values, while BoxHgt and BoxWid are positive sizes.
    ''' </summary>
    Private Structure ImgOcrType
        Dim TopLft As PointXYZ
        Dim BotRgt As PointXYZ
        Dim BoxHgt As Double
        Dim BoxWid As Double
        Dim TxtStr As String
        Dim RotAng As Double
    End Structure

    ''' <summary>
    ''' Switches for ReadFile. ImpImg, ImpPth, ImpFil and ImpTxt choose which page objects are
    ''' imported. ImgCon, ImgOcr and ImgVec enable the image post-passes, and TxtPar enables
    ''' paragraph joining. TotPix is the pixel-count floor for images. SubFol is the image folder,
    ''' in which "[File]" is replaced by the PDF's base name. BakSol keeps fills that match the
    ''' editor background. CnvRnd turns round polylines into circles and arcs, and UseWgt copies PDF
    ''' line widths.
    ''' </summary>
    Structure PdfProcSpecs
        Dim BakSol As Boolean
        Dim CnvRnd As Boolean
        Dim ImgCon As Boolean
        Dim ImgExt As String
        Dim ImgVec As Boolean
        Dim ImpFil As Boolean
        Dim ImpImg As Boolean
        Dim ImgOcr As Boolean
        Dim ImpPth As Boolean
        Dim ImpTxt As Boolean
        Dim SubFol As String
        Dim TotPix As Integer
        Dim TxtPar As Boolean
        Dim UseWgt As Boolean
    End Structure

    ''' <summary>
    ''' Pairs a position, rounded to one decimal, with the index of its record in the result list,
    ''' so records can be sorted by position and still be found again.
    ''' </summary>
    Private Structure PntIndType
        Dim InsPnt As PointXYZ
        Dim ArrInd As Integer
    End Structure

    ''' <summary>
    ''' PagNum is 1-based. Each PDF object yields zero or more records in the returned list, in
    ''' page-object order. The optional passes then merge, replace, append or remove records.
    ''' Temporary and superseded image files are deleted at the end, but the files backing the
    ''' remaining images stay on disk.
    ''' </summary>
    Public Function ReadFile(ByVal PdfFil As String, ByVal PagNum As Integer,
                             ByVal PrcSpc As PdfProcSpecs) As List(Of Object)
        ReadFile = New List(Of Object) 'what is returned
        Dim BakClr As Color = SupExtEditor.BackColor(SupExtEditor.ActEdt)
        ' The editor background as a single RGB integer. When BakSol is off, fills of exactly this
        ' color are skipped, because they would vanish against the background.
        Dim BakInt As Integer = RGB(BakClr.R, BakClr.G, BakClr.B) 'black/white dependent

        ' The PDF is opened read-only, and FileShare.ReadWrite lets the file stay open in other
        ' programs while it is being read.
        Using PdfStrm As FileStream = New FileStream(PdfFil, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using PdfDocs As PDFDocument = New PDFDocument(PdfStrm)
                PdfDocs.SerialNumber = My.Resources.PdfNetSer
                ' Starts False and turns True once the first image has been saved. From then on,
                ' later 1-bit images get transparent white, and the image post-passes are allowed
                ' to run.
                Dim BckNeg As Boolean = False 'for image flipping
                ' Collects the paths of image files to delete at the very end: stitched-away tiles
                ' and images that were replaced by vector blocks.
                Dim FilVecs As New List(Of String)
                Dim PagCol As PDFImportedPage = PdfDocs.Pages(PagNum - 1)
                DotNetSupp.GenImage.FormatByExt(PrcSpc.ImgExt)
                ' For SubFol "\[File]_img" and the PDF "C:\Jobs\plan.pdf", FolStr is "\plan_img"
                ' and PafStr is "C:\Jobs\plan_img". GetDirectoryName returns no trailing
                ' separator, so SubFol must supply one itself.
                Dim FolStr As String = PrcSpc.SubFol.Replace("[File]", Path.GetFileNameWithoutExtension(PdfFil))
                Dim PafStr As String = Path.GetDirectoryName(PdfFil) & FolStr
                Dim PfnStr As String = Path.GetFileNameWithoutExtension(PdfFil).Trim 'only for images

                Dim EchStr As String = "DS> Extracting ..."  'used in final message
                SupExtEditor.EchoString(SupExtEditor.ActEdt, EchStr, False) 'should start with "DS>"
                ' The whole collection is extracted once. It is both iterated and used as the
                ' denominator for the progress percentage.
                Dim ObjTot As PDFPageObjectCollection = PagCol.ExtractPageObjects 'to count objects
                SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Processing: ", 100)
                Dim ObjCnt As Integer
                Dim ObjPrc, ObjOld As Integer
                For Each ObjPag As Object In ObjTot  'only when reading page is selected
                    ' Objects with no usable layer name go to layer "0".
                    Dim LayNam As String = IIf(GenStrings.IsValid(ObjPag.LayerName.ToString),
                                               ObjPag.LayerName, "0")
                    If TypeOf ObjPag Is PDFImagePageObject Then 'imported image (might contain photographs)
                        If PrcSpc.ImpImg Then
                            Dim imgPag As PDFImagePageObject = ObjPag
                            ' Area is measured in pixels and must be strictly greater than TotPix.
                            ' With TotPix = 10000, a 100 x 100 image is skipped and a 101 x 100
                            ' image is kept.
                            If imgPag.Image.Height * imgPag.Image.Width > PrcSpc.TotPix Then 'ignore tiny images
                                ' Builds a unique file name from the PDF name, the zero-padded
                                ' page number and the image tag with slashes removed. Page 3 with
                                ' tag "/Im5" and ImgExt "PNG" gives "...\plan (003-IM5).png".
                                ' Every comma in the full path becomes "-".
                                Dim ChkNam As String = PafStr & "\" & PfnStr
                                ChkNam &= " (" & Format(PagNum, "000") & "-" &
                                    imgPag.Image.Tag.Replace("/", "").ToUpper & ")"
                                ChkNam = ChkNam.Replace(",", "-") & "." & PrcSpc.ImgExt.ToLower
                                ' A lower-left Y above the upper-right Y means the image is placed
                                ' upside down, so the bitmap is flipped before it is saved.
                                If imgPag.PDFBounds.LLY > imgPag.PDFBounds.URY Then
                                    imgPag.Image.RotateFlip(RotateFlipType.Rotate180FlipX)
                                End If 'end of up-down flip
                                Dim DspImg As New DsImageX()
                                DspImg.ImgFil = ChkNam
                                DspImg.InsPnt.X = 0.0 + imgPag.DisplayBounds.Left
                                ' Display bounds grow downward, so the image's bottom edge is at
                                ' Top + Height. Negating it gives the Y-up insertion point: Top 50
                                ' and Height 100 place the bottom-left corner at Y = -150.
                                DspImg.InsPnt.Y = 0.0 - (imgPag.DisplayBounds.Top + imgPag.DisplayBounds.Height)
                                DspImg.Width = imgPag.DisplayBounds.Width
                                DspImg.Height = imgPag.DisplayBounds.Height
                                ' On a landscape page, an unrotated image is turned 270 degrees
                                ' and its drawing width and height are swapped to match. A
                                ' 90-degree image keeps the portrait placement. Portrait pages are
                                ' never rotated here.
                                If PagCol.Orientation = PDFPageOrientation.Landscape Then
                                    If imgPag.Orientation = 0.0 Then
                                        imgPag.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
                                        DspImg.InsPnt.X = 0.0 + imgPag.DisplayBounds.Left
                                        DspImg.InsPnt.Y = 0.0 - imgPag.DisplayBounds.Width
                                        DspImg.Width = imgPag.DisplayBounds.Height
                                        DspImg.Height = imgPag.DisplayBounds.Width
                                    ElseIf imgPag.Orientation = 90.0 Then
                                        DspImg.InsPnt.X = 0.0 + imgPag.DisplayBounds.Left
                                        DspImg.InsPnt.Y = 0.0 - (imgPag.DisplayBounds.Top + imgPag.DisplayBounds.Height)
                                        DspImg.Width = imgPag.DisplayBounds.Width
                                        DspImg.Height = imgPag.DisplayBounds.Height
                                    End If
                                End If 'orientaton of portrait looks good
                                DspImg.Layer = LayNam
                                ' Creates the image folder, including missing parents. This does
                                ' nothing if the folder already exists.
                                Directory.CreateDirectory(PafStr)
                                ' Only 1-bit images after the first saved one are made
                                ' transparent. Drawing onto a new 32-bit bitmap gives a format in
                                ' which white can be keyed out, and UseTrn marks the record so it
                                ' is displayed with transparency.
                                If BckNeg AndAlso imgPag.Image.PixelFormat = PixelFormat.Format1bppIndexed Then
                                    Using BWBmp As Bitmap = New Bitmap(imgPag.Image.Width, imgPag.Image.Height)
                                        Using grBmp As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(BWBmp)
                                            grBmp.DrawImage(imgPag.Image, New System.Drawing.Point(0, 0))
                                            BWBmp.MakeTransparent(Color.White)
                                        End Using
                                        DotNetSupp.GenImage.SaveByStream(BWBmp, ChkNam)
                                    End Using
                                    DspImg.UseTrn = True
                                Else
                                    DotNetSupp.GenImage.SaveByStream(imgPag.Image, ChkNam)
                                End If
                                ReadFile.Add(DspImg)
                                ' Set after each saved image, so it stays True. It also gates the
                                ' consolidation, OCR and vectorizing passes below.
                                BckNeg = True
                            End If
                        End If
                    ElseIf TypeOf ObjPag Is PDFPathPageObject Then 'path object
                        ' Starts as a list not held in AllPts. MoveTo, Rectangle or a first LineTo
                        ' replaces it with the newest subpath list, and every later point goes
                        ' into that subpath.
                        Dim CurPts As New List(Of PointXYZ) 'current (temp) points
                        Dim AllPts As New List(Of List(Of PointXYZ)) 'all points
                        Dim pthPag As PDFPathPageObject = ObjPag
                        For PthInd As Integer = 0 To pthPag.PathOperators.Length - 1
                            Dim PthObj As PDFPathPageObjectOperatorType = pthPag.PathOperators(PthInd)
                            If PthObj = PDFPathPageObjectOperatorType.CubicBezierCurve1 Then
                                ' A curve starts at the last point of the current subpath, so a
                                ' MoveTo or LineTo must come first. An empty list makes this index
                                ' throw ArgumentOutOfRangeException.
                                Dim Pt1 As PointXYZ = CurPts(CurPts.Count - 1)
                                Dim Pt2 As PointXYZ = Pdf2Pnt(pthPag.PathPoints(PthInd)(0))
                                Dim Pt3 As PointXYZ = Pdf2Pnt(pthPag.PathPoints(PthInd)(1))
                                Dim Pt4 As PointXYZ = Pdf2Pnt(pthPag.PathPoints(PthInd)(2))
                                ' Adds BezierCurve's eleven samples, the first equal to Pt1, and
                                ' then the exact end point.
                                CurPts.AddRange(BezierCurve(Pt1, Pt2, Pt3, Pt4).ToArray)
                                CurPts.Add(Pt4)
                            ElseIf PthObj = PDFPathPageObjectOperatorType.ClosePath Then
                                ' A close repeats the subpath's first point. The stroke code later
                                ' detects this repeat and turns it into a Closed flag.
                                CurPts.Add(CurPts(0))
                            ElseIf PthObj = PDFPathPageObjectOperatorType.LineTo Then
                                ' A LineTo with no preceding MoveTo opens the first subpath itself
                                ' and uses its own point as the start.
                                If AllPts.Count = 0 Then
                                    AllPts.Add(New List(Of PointXYZ)) : CurPts = AllPts(AllPts.Count - 1)
                                    CurPts.Add(Pdf2Pnt(pthPag.PathPoints(PthInd)(0)))
                                Else
                                    CurPts.Add(Pdf2Pnt(pthPag.PathPoints(PthInd)(0)))
                                End If
                            ElseIf PthObj = PDFPathPageObjectOperatorType.MoveTo Then
                                AllPts.Add(New List(Of PointXYZ)) : CurPts = AllPts(AllPts.Count - 1)
                                CurPts.Add(Pdf2Pnt(pthPag.PathPoints(PthInd)(0)))
                            ElseIf PthObj = PDFPathPageObjectOperatorType.Rectangle Then
                                ' A rectangle is a subpath of its own.
                                    AllPts.Add(New List(Of PointXYZ))
                                    ' The current subpath now points at the rectangle, so a
                                    ' following LineTo or curve would continue from its closing
                                    ' corner.
                                    CurPts = AllPts(AllPts.Count - 1)
                                ' PathPoints(0) and PathPoints(1) are opposite corners. The five
                                ' points walk the corners and return to the first one, with Y
                                ' negated like Pdf2Pnt does.
                                CurPts.Add(New PointXYZ(pthPag.PathPoints(PthInd)(0).X, 0.0 - pthPag.PathPoints(PthInd)(0).Y))
                                CurPts.Add(New PointXYZ(pthPag.PathPoints(PthInd)(0).X, 0.0 - pthPag.PathPoints(PthInd)(1).Y))
                                CurPts.Add(New PointXYZ(pthPag.PathPoints(PthInd)(1).X, 0.0 - pthPag.PathPoints(PthInd)(1).Y))
                                CurPts.Add(New PointXYZ(pthPag.PathPoints(PthInd)(1).X, 0.0 - pthPag.PathPoints(PthInd)(0).Y))
                                CurPts.Add(New PointXYZ(pthPag.PathPoints(PthInd)(0).X, 0.0 - pthPag.PathPoints(PthInd)(0).Y))
                            ElseIf PthObj = PDFPathPageObjectOperatorType.CubicBezierCurve2 Then
                                Dim Pt1 As PointXYZ = CurPts(CurPts.Count - 1)
                                ' In this curve form, the first control point coincides with the
                                ' current point, so the current point is used twice.
                                Dim Pt2 As PointXYZ = CurPts(CurPts.Count - 1)
                                Dim Pt3 As PointXYZ = Pdf2Pnt(pthPag.PathPoints(PthInd)(0))
                                Dim Pt4 As PointXYZ = Pdf2Pnt(pthPag.PathPoints(PthInd)(1))
                                CurPts.AddRange(BezierCurve(Pt1, Pt2, Pt3, Pt4).ToArray)
                                CurPts.Add(Pt4)
                            ElseIf PthObj = PDFPathPageObjectOperatorType.CubicBezierCurve3 Then
                                Dim Pt1 As PointXYZ = CurPts(CurPts.Count - 1)
                                ' In this curve form, the second control point coincides with the
                                ' end point, so index 1 supplies both Pt3 and Pt4.
                                Dim Pt2 As PointXYZ = Pdf2Pnt(pthPag.PathPoints(PthInd)(0))
                                Dim Pt3 As PointXYZ = Pdf2Pnt(pthPag.PathPoints(PthInd)(1))
                                Dim Pt4 As PointXYZ = Pdf2Pnt(pthPag.PathPoints(PthInd)(1))
                                CurPts.AddRange(BezierCurve(Pt1, Pt2, Pt3, Pt4).ToArray)
                                CurPts.Add(Pt4)
                            End If
                        Next
                        If PrcSpc.ImpFil Then 'fill color
                            ' A fill needs a color and at least one subpath. The color is
                            ' converted once for the whole path.
                            If Not pthPag.FillColor Is Nothing And AllPts.Count > 0 Then
                                Dim BgrSol As Boolean = True 'background as solid, used if bad color
                                Dim SolCol As Long = ColorNumber(pthPag.FillColor)
                                ' With BakSol off, a fill that exactly matches the editor
                                ' background is dropped. Any other fill becomes a solid hatch.
                                If Not PrcSpc.BakSol AndAlso SolCol = BakInt Then BgrSol = False
                                If BgrSol Then
                                    Dim HatPat As New DsHatchX()
                                    HatPat.Color = SolCol
                                    HatPat.HpName = "SOLID"
                                    HatPat.HpScale = 1.0
                                    HatPat.Layer = LayNam
                                    HatPat.PtsOut = New List(Of List(Of PointXYZ))
                                    ' The first subpath is the outer boundary, and every further
                                    ' subpath is an inner boundary (a hole). The hatch holds the
                                    ' same list objects as AllPts, so the stroke pass below also
                                    ' affects these lists.
                                    HatPat.PtsOut.Add(AllPts(0))
                                    If AllPts.Count > 1 Then
                                        HatPat.PtsInn = New List(Of List(Of PointXYZ))
                                        For HatCnt As Integer = 1 To AllPts.Count - 1
                                            HatPat.PtsInn.Add(AllPts(HatCnt))
                                        Next
                                    End If
                                    ReadFile.Add(HatPat)
                                End If
                            End If
                        End If
                        If PrcSpc.ImpPth Then 'stroke color (from path)
                            If Not pthPag.StrokeColor Is Nothing Then
                                ' Reuses CurPts to walk every subpath. Each subpath with at least
                                ' two points becomes its own record.
                                For Each CurPts In AllPts
                                    Dim CurClo As Boolean = False
                                    ' A first and last point equal within 1e-8 means the subpath
                                    ' is closed. The duplicate is removed and Closed is set
                                    ' instead, so a four-point closed square becomes three
                                    ' vertices plus the flag.
                                    If CurPts.Count > 2 AndAlso PntEqual(CurPts(0), CurPts(CurPts.Count - 1), False) Then
                                        CurPts.RemoveAt(CurPts.Count - 1) : CurClo = True
                                    End If
                                    ' Subpaths left with a single point produce no record.
                                    If CurPts.Count > 1 Then
                                        Dim AddPth As Boolean = True
                                        Dim StkClr As Long = ColorNumber(pthPag.StrokeColor)
                                        Dim TmpPln As New DsPolylineX()
                                        ' The per-vertex arrays are sized to the vertex count, and
                                        ' the vertices are then copied from the subpath.
                                        ReDim TmpPln.VtxPts(CurPts.Count - 1)
                                        ReDim TmpPln.HorBul(CurPts.Count - 1)
                                        ReDim TmpPln.WidBeg(CurPts.Count - 1)
                                        ReDim TmpPln.WidEnd(CurPts.Count - 1)
                                        TmpPln.VtxPts = CurPts.ToArray
                                        TmpPln.Closed = CurClo
                                        TmpPln.Color = StkClr
                                        TmpPln.Linetype = "Continuous"
                                        TmpPln.Layer = LayNam
                                        ' Without UseWgt, the polyline keeps whatever width the
                                        ' record defaults to.
                                        If PrcSpc.UseWgt Then TmpPln.Width = pthPag.LineWidth
                                        ' More than four points are needed before a shape is
                                        ' tested for roundness. Plain lines and rectangles never
                                        ' reach this test.
                                        If PrcSpc.CnvRnd AndAlso CurPts.Count > 4 Then
                                            Dim TmpCrv As New ExtCurveX()
                                            Dim TmpCen As New PointXYZ()
                                            ' Area is compared by magnitude. Length is the
                                            ' open-polyline length, which is used for the arc
                                            ' test.
                                            Dim CurAre As Double = SupExtPoint3d.Area(XYZ2P3D(CurPts))
                                            Dim AreLen As Double = SupExtPoint3d.Length(XYZ2P3D(CurPts), False)
                                            If CurClo Then
                                                TmpCen = P3D2XYZ(SupExtPoint3d.Centroid(XYZ2P3D(CurPts), SupExtPoint3d.CentroidMethod.Standard))
                                            Else
                                                ' An open run is fitted with a curve through its
                                                ' first, middle and last points. With 11 points, the
                                                ' middle index is 11 \ 2 = 5.
                                                TmpCrv = New ExtCurveX(XYZ2P3D(CurPts(0)), XYZ2P3D(CurPts(CurPts.Count \ 2)), XYZ2P3D(CurPts(CurPts.Count - 1)))
                                                TmpCen = P3D2XYZ(TmpCrv.CenPnt)
                                            End If
                                            ' Collects the smallest, largest and summed distances
                                            ' from the center. AvgRad is their mean over all
                                            ' points.
                                            Dim ActLen As Double = 0.0, SmlRad As Double = Double.MaxValue, BigRad As Double = Double.MinValue
                                            For Each PntXYZ In CurPts
                                                Dim CurRad As Double = DistanceX(TmpCen, PntXYZ)
                                                SmlRad = Math.Min(SmlRad, CurRad) : BigRad = Math.Max(BigRad, CurRad)
                                                ActLen += CurRad
                                            Next
                                            Dim AvgRad As Double = ActLen / CurPts.Count
                                            ' The shape counts as round only when both extremes
                                            ' are within a Variance of 1.0 of the average radius.
                                            If GenDouble.Variance(AvgRad, BigRad) < 1.0 AndAlso GenDouble.Variance(AvgRad, SmlRad) < 1.0 Then
                                                If CurClo Then 'circle
                                                    ' A closed round shape becomes a circle only if pi
                                                    ' times the average radius squared also matches the
                                                    ' enclosed area. An equal-sided polygon far from
                                                    ' circular can fail this check.
                                                    If GenDouble.Variance(Math.PI * AvgRad ^ 2, Math.Abs(CurAre)) <= 1.0 Then
                                                        Dim TmpCir As New DsCircleX()
                                                        TmpCir.CenPnt = TmpCen
                                                        TmpCir.Radius = AvgRad
                                                        TmpCir.Color = TmpPln.Color
                                                        TmpCir.Layer = TmpPln.Layer
                                                        ReadFile.Add(TmpCir)
                                                        AddPth = False
                                                    End If
                                                ElseIf Math.Abs(CurAre) > 0.5 Then 'arc
                                                    ' The fitted arc's length must agree with the
                                                    ' polyline's length. A run that doubles back does
                                                    ' not qualify.
                                                    If GenDouble.Variance(TmpCrv.ArcLen, AreLen) < 1.0 Then
                                                        Dim TmpArc As New DsArcX()
                                                        TmpArc.CenPnt = P3D2XYZ(TmpCrv.CenPnt)
                                                        TmpArc.Radius = TmpCrv.Radius
                                                        TmpArc.BegPnt = P3D2XYZ(TmpCrv.BegPnt)
                                                        TmpArc.EndPnt = P3D2XYZ(TmpCrv.EndPnt)
                                                        TmpArc.ClkWis = TmpCrv.ClkWis
                                                        ' The drawn arc runs counterclockwise, so a clockwise one runs from its end point to its begin point.
                                                        TmpArc.BegAng = Math.Atan2(If(TmpArc.ClkWis, TmpArc.EndPnt, TmpArc.BegPnt).Y - TmpArc.CenPnt.Y, If(TmpArc.ClkWis, TmpArc.EndPnt, TmpArc.BegPnt).X - TmpArc.CenPnt.X)
                                                        TmpArc.EndAng = Math.Atan2(If(TmpArc.ClkWis, TmpArc.BegPnt, TmpArc.EndPnt).Y - TmpArc.CenPnt.Y, If(TmpArc.ClkWis, TmpArc.BegPnt, TmpArc.EndPnt).X - TmpArc.CenPnt.X)
                                                        TmpArc.Color = TmpPln.Color
                                                        TmpArc.Layer = TmpPln.Layer
                                                        ReadFile.Add(TmpArc)
                                                        AddPth = False
                                                    End If
                                                End If
                                            End If
                                        End If
                                        ' The polyline is added only when no circle or arc
                                        ' replaced it.
                                        If AddPth Then ReadFile.Add(TmpPln)
                                    End If
                                Next
                            End If
                        End If
                    ElseIf TypeOf ObjPag Is PDFTextPageObject AndAlso PrcSpc.ImpTxt Then 'text object 
                        Dim txtPag As PDFTextPageObject = ObjPag
                        If GenStrings.IsValid(txtPag.Text.Trim) Then 'ignore if no letters
                            Dim AscTxt As New DsMtextX()
                            ' The scaled font size is multiplied by this factor to get the text
                            ' height. Courier font names get 0.49 instead.
                            Dim FntHgt As Single = 0.725 'scale for font height
                            If Not txtPag.FontName Is Nothing Then 'has font name
                                If txtPag.FontName.Contains("Courier") Then FntHgt = 0.49
                                ' Backslashes are doubled before FontTextBuild adds its own "{\f"
                                ' format code, so a literal backslash cannot be read as a code.
                                AscTxt.Text = FontTextBuild(txtPag.FontName, txtPag.Text.Replace("\", "\\"))
                            Else
                                AscTxt.Text = txtPag.Text.Replace("\", "\\")
                            End If
                            ' The insertion point is the top-left corner of the display bounds,
                            ' with Y negated into drawing space.
                            AscTxt.InsPnt.X = 0.0 + txtPag.DisplayBounds.Left
                            AscTxt.InsPnt.Y = 0.0 - txtPag.DisplayBounds.Top
                            AscTxt.Height = txtPag.ScaledFontSize * FntHgt
                            AscTxt.BoxHgt = txtPag.DisplayBounds.Height
                            AscTxt.BoxWid = txtPag.DisplayBounds.Width
                            AscTxt.NumLin = 1 'multiple lines separated by "\P", only one line from PDF
                            AscTxt.Rotation = GenMath.Deg2Rad(txtPag.Orientation) 'the record's rotation is in radians
                            AscTxt.Layer = LayNam
                            AscTxt.Color = ColorNumber(txtPag.FillColor)
                            ReadFile.Add(AscTxt)
                        End If
                    End If
                    ObjCnt += 1
                    ' Progress is bumped only when the rounded percentage rises. With 250 objects,
                    ' each one adds 0.4 percent, so a bump comes every two or three objects.
                    ObjPrc = CInt((ObjCnt / ObjTot.Count) * 100.0)
                    If ObjPrc > ObjOld Then
                        SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
                        ObjOld = ObjPrc
                    End If
                Next
                SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
                ' Both flags are checked: stitching needs ImgCon and at least one saved image.
                If BckNeg And PrcSpc.ImgCon Then
                    EchStr = EchStr.Replace(" ...", "") & ", Consolidating ..."
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, EchStr, False)
                    Dim FstImg As List(Of PntIndType) = GetImages(ReadFile) 'get images
                    ' Stitching needs at least two images.
                    If FstImg.Count > 1 Then 'more than one image
                        ObjCnt = 0 : ObjPrc = 0 : ObjOld = 0 'reset
                        SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Horizontal: ", 100)
                        ' Positions must agree within 0.1 drawing units for two tiles to count as
                        ' touching.
                        Dim HedNum As Double = 0.1
                        ' Merging works on an array copy, so the indices stored in FstImg stay
                        ' valid. Absorbed tiles are removed only after the loop.
                        Dim FldAry As Object() = ReadFile.ToArray
                        Dim ImgDel As New List(Of Object)
                        ' Sorted top row first and left to right within a row, so horizontal
                        ' neighbours follow each other in FstImg.
                        FstImg.Sort(AddressOf CompPntInd)
                        Dim LstFnd As Boolean = False : Dim TmpNum As Integer = 0 : Dim NxtNum As Integer = 1
                        ' TmpNum is the tile that grows and NxtNum is the candidate. Three tiles
                        ' of width 50 and height 20 at X = 0, 50 and 100 on the same Y merge into
                        ' one tile of width 150. The loop ends when the candidate index reaches
                        ' the count.
                        While Not LstFnd
                            Dim ImgAdd As Boolean = False
                            Dim ImgTmp As DsImageX = FldAry(FstImg(TmpNum).ArrInd)
                            Dim ImgNxt As DsImageX = FldAry(FstImg(NxtNum).ArrInd)
                            ' Same drawing height, same bottom Y, and the candidate's left edge on
                            ' this tile's right edge.
                            If ImgTmp.Height = ImgNxt.Height AndAlso GenDouble.FuzzEqual(ImgTmp.InsPnt.Y, ImgNxt.InsPnt.Y, HedNum) AndAlso
                                GenDouble.FuzzEqual(ImgTmp.InsPnt.X + ImgTmp.Width, ImgNxt.InsPnt.X, HedNum) Then
                                Using ImgOne As Bitmap = DotNetSupp.GenImage.LoadByStream(ImgTmp.ImgFil)
                                    Using ImgTwo As Bitmap = DotNetSupp.GenImage.LoadByStream(ImgNxt.ImgFil)
                                        ' Pixel heights must match as well, because equal drawing
                                        ' heights do not guarantee equal bitmap sizes.
                                        If ImgOne.Height = ImgTwo.Height Then
                                            Using ImgOut As Bitmap = New Bitmap(ImgOne.Width + ImgTwo.Width, ImgOne.Height)
                                                Using grBmp As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(ImgOut)
                                                    grBmp.DrawImage(ImgOne, New System.Drawing.Point(0, 0))
                                                    grBmp.DrawImage(ImgTwo, New System.Drawing.Point(ImgOne.Width, 0))
                                                End Using
                                                ' The combined bitmap overwrites the growing tile's
                                                ' file. The absorbed tile's file is deleted at the
                                                ' end through FilVecs.
                                                DotNetSupp.GenImage.SaveByStream(ImgOut, ImgTmp.ImgFil)
                                            End Using
                                            ImgTmp.Width += ImgNxt.Width
                                            FldAry(FstImg(TmpNum).ArrInd) = ImgTmp
                                            ImgDel.Add(ImgNxt)
                                            ImgAdd = True
                                        End If
                                    End Using
                                End Using
                            End If
                            ' After a merge, the same tile tries the following candidate.
                            ' Otherwise the candidate becomes the new growing tile.
                            If ImgAdd Then
                                NxtNum += 1
                            Else : TmpNum = NxtNum : NxtNum = TmpNum + 1 : End If
                            If NxtNum = FstImg.Count Then LstFnd = True
                            ObjPrc = CInt((Math.Max(TmpNum, NxtNum) / FstImg.Count) * 100.0)
                            If ObjPrc > ObjOld Then
                                SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
                                ObjOld = ObjPrc
                            End If
                        End While
                        ' The list is rebuilt from the updated array first, and absorbed tiles are
                        ' then removed by value.
                        ReadFile = New List(Of Object)(FldAry) 'returned updated image list
                        For Each ImgDor In ImgDel 'add file name to delete list, delete image object
                            GenStrings.CheckAdd(FilVecs, CType(ImgDor, DsImageX).ImgFil) 'image
                            ReadFile.Remove(ImgDor) 'remove from list
                        Next
                        SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
                        'now vertical
                        FstImg = GetImages(ReadFile) 'get images again
                        ' Indices changed when the absorbed tiles were removed, so positions are
                        ' collected and sorted again before the vertical pass.
                        If FstImg.Count > 1 Then
                            FstImg.Sort(AddressOf CompPntInd)
                            ObjCnt = 0 : ObjPrc = 0 : ObjOld = 0 'reset
                            SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Vertical: ", 100)
                            FldAry = ReadFile.ToArray
                            ImgDel.Clear()
                            LstFnd = False : TmpNum = 0 : NxtNum = 1
                            While Not LstFnd
                                Dim ImgAdd As Boolean = False
                                Dim ImgTmp As DsImageX = FldAry(FstImg(TmpNum).ArrInd)
                                Dim ImgNxt As DsImageX = FldAry(FstImg(NxtNum).ArrInd)
                                ' Same drawing width, same X, and the candidate's top (Y + Height)
                                ' on this tile's bottom. A tile at Y = -100 with height 20 takes
                                ' one at Y = -120 with height 20, giving height 40 at Y = -120.
                                If ImgTmp.Width = ImgNxt.Width AndAlso GenDouble.FuzzEqual(ImgTmp.InsPnt.X, ImgNxt.InsPnt.X, HedNum) AndAlso
                                    GenDouble.FuzzEqual(ImgNxt.InsPnt.Y + ImgNxt.Height, ImgTmp.InsPnt.Y, HedNum) Then
                                    Using ImgOne As Bitmap = DotNetSupp.GenImage.LoadByStream(ImgTmp.ImgFil)
                                        Using ImgTwo As Bitmap = DotNetSupp.GenImage.LoadByStream(ImgNxt.ImgFil)
                                            ' Pixel widths must match before the two bitmaps are
                                            ' stacked, with the lower image drawn below the upper
                                            ' one.
                                            If ImgOne.Width = ImgTwo.Width Then
                                                Using ImgOut As Bitmap = New Bitmap(ImgOne.Width, ImgOne.Height + ImgTwo.Height)
                                                    Using grBmp As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(ImgOut)
                                                        grBmp.DrawImage(ImgOne, New System.Drawing.Point(0, 0))
                                                        grBmp.DrawImage(ImgTwo, New System.Drawing.Point(0, ImgOne.Height))
                                                    End Using
                                                    DotNetSupp.GenImage.SaveByStream(ImgOut, ImgTmp.ImgFil)
                                                End Using
                                                ImgTmp.Height += ImgNxt.Height 'total height
                                                ImgTmp.InsPnt.Y -= ImgNxt.Height 'lower insertion
                                                FldAry(FstImg(TmpNum).ArrInd) = ImgTmp
                                                ImgDel.Add(ImgNxt)
                                                ImgAdd = True
                                            End If
                                        End Using
                                    End Using
                                End If
                                If ImgAdd Then
                                    NxtNum += 1
                                Else : TmpNum = NxtNum : NxtNum = TmpNum + 1 : End If
                                If NxtNum = FstImg.Count Then LstFnd = True
                                ObjPrc = CInt((Math.Max(TmpNum, NxtNum) / FstImg.Count) * 100.0)
                                If ObjPrc > ObjOld Then
                                    SupExtEditor.ProgressBump(SupExtEditor.ActEdt) : ObjOld = ObjPrc
                                End If
                            End While
                            ReadFile = New List(Of Object)(FldAry)
                            For Each ImgDor In ImgDel 'add file name to delete list, delete image object
                                GenStrings.CheckAdd(FilVecs, CType(ImgDor, DsImageX).ImgFil) : ReadFile.Remove(ImgDor)
                            Next
                            SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
                        End If
                    End If
                End If
                ' OCR also needs at least one saved image. Recognised words are appended to the
                ' end of the list, so the image indices taken below stay valid.
                If BckNeg And PrcSpc.ImgOcr Then  'use optical character to get text from images
                    EchStr = EchStr.Replace(" ...", "") & ", Characters ..."
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, EchStr, False)
                    Dim FstImg As List(Of PntIndType) = GetImages(ReadFile) 'get images
                    If FstImg.Count > 0 Then 'at least one image
                        ObjCnt = 0 : ObjPrc = 0 : ObjOld = 0 'reset
                        SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Processing: ", 100)
                        For Each ImgOne In FstImg
                            Dim DspImg As DsImageX = ReadFile.Item(ImgOne.ArrInd) 'get image
                            Dim ImgSiz As Size = DotNetSupp.GenImage.ImageSize(DspImg.ImgFil)
                            ' Drawing units per pixel. An image drawn 200 units wide from 1000
                            ' pixels gives 0.2, which scales Tesseract's pixel boxes into drawing
                            ' units.
                            Dim HorRat As Double = DspImg.Width / ImgSiz.Width
                            Dim VerRat As Double = DspImg.Height / ImgSiz.Height
                            ' One fixed temp name is reused for every image, so images are handled
                            ' strictly one after another.
                            Dim TmpFil As String = System.IO.Path.GetTempPath & "tempfile.bmp"
                            Using RawBmp As Bitmap = System.Drawing.Image.FromFile(DspImg.ImgFil)
                                Using BakBmp As LockedBitmap = New LockedBitmap(RawBmp) 'make black/white only
                                    For TpInd = 0 To BakBmp.Height - 1
                                        For RgInd = 0 To BakBmp.Width - 1
                                            Dim CurClr As Color = BakBmp.GetPixel(RgInd, TpInd)
                                            ' Fully transparent and light pixels become black and
                                            ' all others white.
                                            If CurClr.A = 0 OrElse CurClr.GetBrightness() > 0.5F Then
                                                BakBmp.SetPixel(RgInd, TpInd, Color.Black)
                                            Else : BakBmp.SetPixel(RgInd, TpInd, Color.White) : End If
                                        Next
                                    Next
                                End Using
                                ' RawBmp is saved only after the LockedBitmap wrapper has been
                                ' disposed, so the black-and-white pixel changes are in the bitmap
                                ' that gets written.
                                RawBmp.Save(TmpFil, ImageFormat.Bmp) 'Tesseract works better with bmp than pdf
                            End Using
                            Dim TmpOut As String = System.IO.Path.GetTempPath & "tempfile"
                            Using TesPrc As New Process
                                TesPrc.StartInfo.UseShellExecute = False ' true gives a lot more noise 
                                TesPrc.StartInfo.RedirectStandardOutput = True
                                TesPrc.StartInfo.CreateNoWindow = True
                                ' Passes the bitmap, the output base name and the hocr
                                ' configuration. The process is started from the application
                                ' folder and waited on before the output is read.
                                TesPrc.StartInfo.Arguments = GenStrings.InQuotes(TmpFil, """") & " " &
                                    GenStrings.InQuotes(TmpOut, """") & " hocr"
                                TesPrc.StartInfo.WorkingDirectory = My.Application.Info.DirectoryPath
                                TesPrc.StartInfo.FileName = "tesseract.exe"
                                TesPrc.Start() : TesPrc.WaitForExit() 'print returns to StandardOutput
                            End Using 'output is written as .html
                            ' The text after its first 165 characters is what gets rewritten with
                            ' CRLF line ends and reloaded as XML.
                            Dim TxtOut As String = IO.File.ReadAllText(TmpOut & ".html",
                                                                       System.Text.Encoding.Default).Substring(165)
                            TxtOut = TxtOut.Replace(Chr(10), Chr(13) & Chr(10))
                            IO.File.WriteAllText(TmpOut & ".xml", TxtOut, System.Text.Encoding.Default) 'save as xml
                            Dim FilDoc As New Xml.XmlDocument()
                            ' With no resolver, loading fetches no external DTDs or entities.
                            FilDoc.XmlResolver = Nothing
                            FilDoc.Load(TmpOut & ".xml") : FilDoc.Normalize()
                            Dim RotElm As Xml.XmlElement : RotElm = FilDoc.DocumentElement
                            Dim nsmgr As New Xml.XmlNamespaceManager(FilDoc.NameTable)
                            ' XPath needs a prefix to match elements in the document's default
                            ' namespace, so "body" is bound to that namespace.
                            nsmgr.AddNamespace("body", FilDoc.DocumentElement.NamespaceURI)
                            Dim PagNod As Xml.XmlNode, PagCnt As Integer = 0
                            Dim rst As Xml.XmlNodeList = RotElm.SelectNodes(".//body:div", nsmgr)
                            For Each PagNod In rst 'not sure if there will be more than one div
                                ' The first div is skipped, and only later divs are scanned for
                                ' words.
                                If PagCnt > 0 Then
                                    Dim ImgOcr As New ImgOcrType()
                                    Dim TxtLst As New List(Of ImgOcrType)
                                    Dim ElmCnt As Integer = 0
                                    ' Double-quoted class attributes are switched to single quotes
                                    ' so the span searches below match one form. Emphasis tags are
                                    ' stripped so they do not split word text.
                                    Dim divStr As String = PagNod.InnerXml.Replace("class=""", "class='").Replace(""" id=", "' id=")
                                    divStr = divStr.Replace("<em>", "").Replace("</em>", "")
                                    divStr = divStr.Replace("<strong>", "").Replace("</strong>", "")
                                    While divStr.IndexOf("<span class", ElmCnt) > -1
                                        ' Only word spans are parsed. The search restarts after
                                        ' each closing span tag.
                                        ElmCnt = divStr.IndexOf("<span class='ocrx_word", ElmCnt)
                                        If ElmCnt > -1 Then
                                            Dim EndCnt As Integer = divStr.IndexOf("</span>", ElmCnt)
                                            Dim TmpStr As String = divStr.Substring(ElmCnt, EndCnt - ElmCnt).Replace("""", "")
                                            ' Expects the four bbox numbers followed by the word
                                            ' as the fifth space-separated token, once ">" has
                                            ' become a space.
                                            Dim BbxStr As String = TmpStr.Substring(TmpStr.IndexOf("bbox ") + 5).Replace(">", " ")
                                            Dim BbxAry As New List(Of String)(BbxStr.Split(" "c))
                                            ' With HorRat = VerRat = 0.2, a bbox of 100 50 150 70
                                            ' gives TopLft (20, -10), BotRgt (30, -14), BoxHgt 4
                                            ' and BoxWid 10.
                                            ImgOcr.TopLft = New PointXYZ((0.0 + CDbl(BbxAry(0))) * HorRat,
                                                                         (0.0 - CDbl(BbxAry(1))) * VerRat)
                                            ImgOcr.BotRgt = New PointXYZ((0.0 + CDbl(BbxAry(2))) * HorRat,
                                                                         (0.0 - CDbl(BbxAry(3))) * VerRat)
                                            ImgOcr.BoxHgt = (CDbl(BbxAry(3))) * VerRat - (CDbl(BbxAry(1))) * VerRat
                                            ImgOcr.BoxWid = (CDbl(BbxAry(2))) * HorRat - (CDbl(BbxAry(0))) * HorRat
                                            ImgOcr.TxtStr = BbxAry(4).Replace("&amp;", "&") : ImgOcr.RotAng = 0.0
                                            TxtLst.Add(ImgOcr)
                                            ElmCnt = EndCnt + 6
                                        End If
                                    End While
                                    If TxtLst.Count > 0 Then 'some text
                                        Dim TxtPut As DsMtextX = New DsMtextX()
                                        ' SavWid is the width of the run being built from its
                                        ' insertion X. SavTxt is the vertical tolerance of 2.0
                                        ' used to decide that two words share a line.
                                        Dim SavWid As Double = 0.0, SavTxt As Double = 2.0
                                        TxtPut.Attach = 1
                                        TxtPut.InsPnt = TxtLst(0).TopLft 'x is already corrected, y needs adjustment
                                        TxtPut.Height = TxtLst(0).BoxHgt
                                        TxtPut.Text = TxtLst(0).TxtStr
                                        SavWid = TxtLst(0).BoxWid
                                        ' The horizontal gap allowed between words is 1.75 average
                                        ' character widths of the first word. "PLAN" 8 units wide
                                        ' gives 2 per character and a tolerance of 3.5.
                                        Dim CcAre As Double = SavWid / TxtLst(0).TxtStr.Length * 1.75
                                        For TdxInd = 1 To TxtLst.Count - 1 'continue if on same line
                                            ' A word joins the current run when its top is within
                                            ' 2.0 of the run's top and its left edge is near the
                                            ' run's right end. The run keeps the smallest word
                                            ' height.
                                            If GenDouble.FuzzEqual(TxtPut.InsPnt.Y, TxtLst(TdxInd).TopLft.Y, SavTxt) Then
                                                If GenDouble.FuzzEqual(TxtPut.InsPnt.X + SavWid, TxtLst(TdxInd).TopLft.X, CcAre) Then
                                                    TxtPut.Text &= " " & TxtLst(TdxInd).TxtStr
                                                    TxtPut.Height = Math.Min(TxtPut.Height, TxtLst(TdxInd).BoxHgt)
                                                    SavWid = (TxtLst(TdxInd).TopLft.X + TxtLst(TdxInd).BoxWid) - TxtPut.InsPnt.X
                                                Else 'save file
                                                    ' Moves the run from image-local coordinates to the
                                                    ' drawing. For an image at Y = -300 and height 100,
                                                    ' whose top is at -200, a word at local Y -10 lands
                                                    ' at -210.
                                                    TxtPut.InsPnt.X += DspImg.InsPnt.X
                                                    TxtPut.InsPnt.Y -= (Math.Abs(DspImg.InsPnt.Y) - DspImg.Height)
                                                    ReadFile.Add(TxtPut)
                                                    TxtPut.InsPnt = TxtLst(TdxInd).TopLft
                                                    TxtPut.Height = TxtLst(TdxInd).BoxHgt
                                                    TxtPut.Text = TxtLst(TdxInd).TxtStr
                                                    SavWid = TxtLst(TdxInd).BoxWid
                                                End If
                                            Else 'save file
                                                TxtPut.InsPnt.X += DspImg.InsPnt.X
                                                TxtPut.InsPnt.Y -= (Math.Abs(DspImg.InsPnt.Y) - DspImg.Height)
                                                ReadFile.Add(TxtPut)
                                                TxtPut.InsPnt = TxtLst(TdxInd).TopLft
                                                TxtPut.Height = TxtLst(TdxInd).BoxHgt
                                                TxtPut.Text = TxtLst(TdxInd).TxtStr
                                                SavWid = TxtLst(TdxInd).BoxWid
                                            End If
                                        Next
                                        ' The last run is emitted after the loop unless it is
                                        ' empty.
                                        If GenStrings.IsValid(TxtPut.Text) Then 'save
                                            TxtPut.InsPnt.X += DspImg.InsPnt.X
                                            TxtPut.InsPnt.Y -= (Math.Abs(DspImg.InsPnt.Y) - DspImg.Height)
                                            ReadFile.Add(TxtPut)
                                        End If
                                    End If
                                End If  'save file
                                PagCnt += 1
                            Next
                            ' Tesseract's output and its XML copy are removed after each image.
                            ' There is one progress bump per image.
                            IO.File.Delete(TmpOut & ".html") : IO.File.Delete(TmpOut & ".xml")
                            SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
                        Next
                        SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
                    End If
                End If
                If BckNeg And PrcSpc.ImgVec Then  'use ivo for optical vectorize
                    EchStr = EchStr.Replace(" ...", "") & ", Vectorizing ..."
                    SupExtEditor.EchoString(SupExtEditor.ActEdt, EchStr, False)
                    Dim FstImg As List(Of PntIndType) = GetImages(ReadFile) 'get images
                    If FstImg.Count > 0 Then 'at least one image
                        ObjCnt = 0 : ObjPrc = 0 : ObjOld = 0 'reset
                        SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Processing: ", 100)
                        For Each ImgOne In FstImg
                            Dim DspImg As DsImageX = ReadFile.Item(ImgOne.ArrInd)
                            Dim ImgSiz As Size = DotNetSupp.GenImage.ImageSize(DspImg.ImgFil)
                            Dim OutFil As String = System.IO.Path.GetTempPath & "tempvect.ivo"
                            ' Any stale output is deleted first, so the existence check below only
                            ' sees a file written in this run.
                            System.IO.File.Delete(OutFil)
                            Using TesPrc As New Process
                                TesPrc.StartInfo.UseShellExecute = False ' true gives a lot more noise 
                                TesPrc.StartInfo.RedirectStandardOutput = True
                                TesPrc.StartInfo.CreateNoWindow = True
                                TesPrc.StartInfo.Arguments = GenStrings.InQuotes(DspImg.ImgFil, """") & " " &
                                    GenStrings.InQuotes(OutFil, """")
                                TesPrc.StartInfo.WorkingDirectory = My.Application.Info.DirectoryPath
                                TesPrc.StartInfo.FileName = "imagvect.exe"
                                TesPrc.Start() : TesPrc.WaitForExit() 'print returns to StandardOutput
                            End Using
                            If IO.File.Exists(OutFil) Then
                                ' The vector objects are drawn into a new anonymous block. The
                                ' progress bar is switched off during that nested drawing and back
                                ' on afterwards.
                                Dim BlkNam As String = GenOther.BlockAddAnonX()
                                Dim VctObj As List(Of Object) = ExtVectorize.ReadVectFile(OutFil)
                                GenDrawObjs.ProgressBar = False
                                GenDrawObjs.DbDrawObjects(SupExtDatabase.ActDbs, BlkNam, VctObj, "DSMW_XDATA")
                                GenDrawObjs.ProgressBar = True
                                Dim InsObj As New DsInsertX With {.BlkNam = BlkNam, .InsPnt = DspImg.InsPnt}
                                ' Scale is drawing units per pixel on each axis: 200 units over
                                ' 1000 pixels gives 0.2. Z takes the mean of X and Y.
                                InsObj.Scale.X = DspImg.Width / ImgSiz.Width : InsObj.Scale.Y = DspImg.Height / ImgSiz.Height
                                InsObj.Scale.Z = (InsObj.Scale.X + InsObj.Scale.Y) / 2.0
                                ' The insert replaces the image at the same index, so the
                                ' remaining FstImg indices stay valid. The image file is queued
                                ' for deletion.
                                ReadFile.Item(ImgOne.ArrInd) = InsObj
                                GenStrings.CheckAdd(FilVecs, DspImg.ImgFil)
                            End If
                            System.IO.File.Delete(OutFil)
                            SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
                        Next
                        SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
                    End If
                End If
                ' Completion is reported here, before paragraph joining.
                EchStr = EchStr.Replace(" ...", "") & ", Done." 'signals completion of program
                SupExtEditor.EchoString(SupExtEditor.ActEdt, EchStr, True)
                If PrcSpc.TxtPar Then 'combine centered text into single paragraph
                    Dim ImgOne As New PntIndType : Dim ImgTdx As New List(Of PntIndType) 'bottom left corner of text
                    For ObjInd = 0 To ReadFile.Count - 1
                        Dim CurObj As Object = ReadFile.Item(ObjInd)
                        If TypeOf CurObj Is DsMtextX Then
                            Dim TmpTxt As DsMtextX = CType(CurObj, DsMtextX)
                            ImgOne.ArrInd = ObjInd
                            ' Positions are rounded to one decimal so texts with near-identical Y
                            ' sort as one row, left to right.
                            ImgOne.InsPnt = New PointXYZ(Math.Round(TmpTxt.InsPnt.X, 1), Math.Round(TmpTxt.InsPnt.Y, 1), 0.0)
                            ImgTdx.Add(ImgOne)
                        End If
                    Next
                    If ImgTdx.Count > 0 Then
                        Dim DelTdx As New List(Of Object) : Dim DelNbr As New List(Of Integer)
                        ImgTdx.Sort(AddressOf CompPntInd)
                        Dim FldAry As Object() = ReadFile.ToArray
                        ' Each text not yet absorbed tries every later text in sorted order.
                        ' Absorbed indices are recorded in DelNbr so they are skipped as starting
                        ' points.
                        For TxtOne = 0 To ImgTdx.Count - 1
                            If Not DelNbr.Contains(TxtOne) Then
                                For TxtTwo = TxtOne + 1 To ImgTdx.Count - 1
                                    If Not DelNbr.Contains(TxtTwo) Then
                                        Dim FrsTxt As DsMtextX = CType(FldAry(ImgTdx(TxtOne).ArrInd), DsMtextX)
                                        Dim SndTxt As DsMtextX = CType(FldAry(ImgTdx(TxtTwo).ArrInd), DsMtextX)
                                        ' X must agree within 0.01. Y must be within NumLin x
                                        ' Height x 1.5 of the first line. With height 2.5, a text
                                        ' 3.5 below joins, since 3.75 is allowed. The allowance
                                        ' then grows to 7.5, so a text 7.0 below also joins.
                                        If GenDouble.FuzzEqual(FrsTxt.InsPnt.X, SndTxt.InsPnt.X, 0.01) Then
                                            Dim PrgDis As Double = FrsTxt.NumLin * (FrsTxt.Height * 1.5)
                                            If GenDouble.FuzzEqual(FrsTxt.InsPnt.Y, SndTxt.InsPnt.Y, PrgDis) Then
                                                ' "\P" separates the lines inside the combined text.
                                                ' The box height grows with the line count.
                                                FrsTxt.Text &= "\P" & SndTxt.Text
                                                FrsTxt.NumLin += 1
                                                FrsTxt.BoxHgt = FrsTxt.NumLin * FrsTxt.Height * 1.5
                                                FldAry(ImgTdx(TxtOne).ArrInd) = FrsTxt
                                                DelTdx.Add(SndTxt)
                                                DelNbr.Add(TxtTwo)
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                        ' The list is rebuilt from the merged array, and absorbed texts are then
                        ' removed by value.
                        ReadFile = New List(Of Object)(FldAry) 'returns updated values to readfile
                        For Each TxtDel In DelTdx
                            ReadFile.Remove(TxtDel)
                        Next
                    End If
                End If
                ' Runs for every path gathered in FilVecs, including those from stitching and
                ' vectorizing.
                For Each VecFil In FilVecs
                    System.IO.File.Delete(VecFil)  'delete vector files
                Next
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Samples a cubic Bezier in power form x(t) = cx t^3 + bx t^2 + ax t + x1, and the same for y.
    ''' For (0,0), (0,1), (1,1), (1,0), t = 0.5 gives (0.5, 0.75). t runs from 0 in steps of 0.1;
    ''' the sum of ten steps stays just under 1, so eleven points are returned.
    ''' </summary>
    Private Function BezierCurve(ByVal FrmPt1 As PointXYZ, ByVal FrmPt2 As PointXYZ,
                                 ByVal FrmPt3 As PointXYZ, ByVal FrmPt4 As PointXYZ) As List(Of PointXYZ)
        BezierCurve = New List(Of PointXYZ)
        'make curve using points 1 to 4
        Dim ax As Double = 3 * (FrmPt2.X - FrmPt1.X)
        Dim bx As Double = 3 * (FrmPt3.X - FrmPt2.X) - ax
        Dim cx As Double = FrmPt4.X - FrmPt1.X - ax - bx
        Dim ay As Double = 3 * (FrmPt2.Y - FrmPt1.Y)
        Dim by As Double = 3 * (FrmPt3.Y - FrmPt2.Y) - ay
        Dim cy As Double = FrmPt4.Y - FrmPt1.Y - ay - by
        Dim PosX As Double, PosY As Double
        Dim t As Double = 0

        Do 'sections  
            PosX = (cx * t ^ 3) + (bx * t ^ 2) + (ax * t) + FrmPt1.X
            PosY = (cy * t ^ 3) + (by * t ^ 2) + (ay * t) + FrmPt1.Y
            BezierCurve.Add(New PointXYZ(PosX, PosY))
            t += 0.1 'less means more points per curve
        Loop Until t > 1.0
    End Function

    ''' <summary>
    ''' Converts a PDF color to an RGB integer (red + 256 x green + 65536 x blue), returning 0 for
    ''' Nothing. Any color space not matched below is cast to PDFRgbColor, and CType throws
    ''' InvalidCastException if it is not one.
    ''' </summary>
    Private Function ColorNumber(ByVal PdfCol As PDFColor) As Long
        ColorNumber = 0
        If Not PdfCol Is Nothing Then
            If PdfCol.ColorSpace.Type = O2S.Components.PDF4NET.Graphics.ColorSpaces.PDFColorSpaceType.DeviceGray Then
                Dim ClrGry As PDFGrayColor = CType(PdfCol, PDFGrayColor)
                ' Gray level 0 to 1 becomes the same value on all three channels, so 0.5 gives
                ' about 128 each.
                ColorNumber = RGB(ClrGry.G * 255, ClrGry.G * 255, ClrGry.G * 255)
            ElseIf PdfCol.ColorSpace.Type = O2S.Components.PDF4NET.Graphics.ColorSpaces.PDFColorSpaceType.DeviceCMYK Then
                Dim ClrCmy As PDFCmykColor = CType(PdfCol, PDFCmykColor)
                Dim RedVal As Integer = ClrCmy.C * 255, GrnVal As Integer = ClrCmy.M * 255 : Dim BluVal As Integer = ClrCmy.Y * 255
                Dim BlkVal As Integer = ClrCmy.K * 255
                If BlkVal <> 255 Then
                    ' Each channel is (255 - ink) x (255 - black) \ 255. C = 0, M = 1, Y = 1, K =
                    ' 0 gives pure red, and full black short-circuits to 0.
                    Dim RlbVal As Integer = ((255 - RedVal) * (255 - BlkVal)) \ 255
                    Dim GlbVal As Integer = ((255 - GrnVal) * (255 - BlkVal)) \ 255
                    Dim BlbVal As Integer = ((255 - BluVal) * (255 - BlkVal)) \ 255
                    ColorNumber = RGB(RlbVal, GlbVal, BlbVal)
                Else
                    ColorNumber = RGB(0, 0, 0)
                End If
            ElseIf PdfCol.ColorSpace.Type = O2S.Components.PDF4NET.Graphics.ColorSpaces.PDFColorSpaceType.ICC Then
                Dim ClrIcc As PDFICCColor = CType(PdfCol, PDFICCColor)
                ' A one-component ICC color is treated as gray, and any other count uses the first
                ' three components as red, green and blue.
                If ClrIcc.ColorComponents.Length = 1 Then
                    ColorNumber = RGB(ClrIcc.ColorComponents(0) * 255, ClrIcc.ColorComponents(0) * 255, ClrIcc.ColorComponents(0) * 255)
                Else
                    ColorNumber = RGB(ClrIcc.ColorComponents(0) * 255, ClrIcc.ColorComponents(1) * 255, ClrIcc.ColorComponents(2) * 255)
                End If
            ElseIf PdfCol.ColorSpace.Type = O2S.Components.PDF4NET.Graphics.ColorSpaces.PDFColorSpaceType.Separation Then
                Dim ClrSep As PDFSeparationColor = CType(PdfCol, PDFSeparationColor)
                ' Tint is inverted: tint 1 gives black and tint 0 gives white, on all three
                ' channels.
                Dim ValVal As Int16 = 255 - (ClrSep.Tint * 255) : ColorNumber = RGB(ValVal, ValVal, ValVal)
            ElseIf PdfCol.ColorSpace.Type = PDFColorSpaceType.CalRGB Then
                Dim ClrCal As PDFCalRgbColor = CType(PdfCol, PDFCalRgbColor)
                ' Calibrated RGB components are passed to RGB as they are, without the 0-to-255
                ' scaling used above.
                ColorNumber = RGB(ClrCal.Red, ClrCal.Green, ClrCal.Blue)
            Else
                Dim ClrRgb As PDFRgbColor = CType(PdfCol, PDFRgbColor)
                ColorNumber = RGB(ClrRgb.R, ClrRgb.G, ClrRgb.B)
            End If
        End If
    End Function

#Region "common use routines"
    ''' <summary>
    ''' Sort order: higher Y first (top of the drawing), then lower X first on the same Y. Identical
    ''' points compare equal.
    ''' </summary>
    Private Function CompPntInd(ByVal ImgOne As PntIndType, ByVal ImgTwo As PntIndType) As Integer
        If ImgOne.InsPnt.Y = ImgTwo.InsPnt.Y AndAlso ImgOne.InsPnt.X = ImgTwo.InsPnt.X Then
            CompPntInd = 0
        ElseIf ImgOne.InsPnt.Y > ImgTwo.InsPnt.Y Then
            CompPntInd = -1 'higher in drawing
        ElseIf ImgOne.InsPnt.Y = ImgTwo.InsPnt.Y AndAlso ImgOne.InsPnt.X < ImgTwo.InsPnt.X Then
            CompPntInd = -1
        Else : CompPntInd = 1 'lower in drawing
        End If
    End Function

    ''' <summary>
    ''' Measures distance in the XY plane only.
    ''' </summary>
    Private Function DistanceX(ByVal Point1 As PointXYZ, ByVal Point2 As PointXYZ, Optional Use3D As Boolean = False) As Double
        Dim RelX As Double = Point2.X - Point1.X : Dim RelY As Double = Point2.Y - Point1.Y
        DistanceX = Math.Sqrt(RelY * RelY + RelX * RelX)
    End Function

    ''' <summary>
    ''' Wraps text in an inline font code "{\fName;text}". Standard PDF base names map to Windows
    ''' fonts; other names lose spacing tokens and dashes and gain "|b1" and "|i1" style flags.
    ''' "Arial-BoldMT" becomes "Arial|b1". The text is trimmed.
    ''' </summary>
    Private Function FontTextBuild(ByVal FntNam As String, ByVal TxtStr As String) As String
        Select Case FntNam
            Case "Helvetica"
                FntNam = "Arial"
            Case "Times"
                FntNam = "Times New Roman"
            Case "Times-Bold"
                FntNam = "Times New Roman|b1"
            Case "Times-BoldItalic"
                FntNam = "Times New Roman|b1|i1"
            Case "Times-Italic"
                FntNam = "Times New Roman|i1"
            Case "Times-Roman"
                FntNam = "Times New Roman"
            Case Else 'Symbol ZapfDingbats
                ' The order matters: "SwitzerlandNarrow" is replaced before "Switzerland", and
                ' "BoldItalic" before "Bold", so the longer names are not split. Every "0" in the
                ' name is removed.
                FntNam = FntNam.Replace("Normal", "") : FntNam = FntNam.Replace("MT", "")
                FntNam = FntNam.Replace("PS", "") : FntNam = FntNam.Replace("0", "")
                FntNam = FntNam.Replace("-", "") : FntNam = FntNam.Replace(",", "")
                FntNam = FntNam.Replace("ArialNarrow", "Arial Narrow")
                FntNam = FntNam.Replace("CenturyGothic", "Century Gothic")
                FntNam = FntNam.Replace("CourierNew", "Courier New")
                FntNam = FntNam.Replace("Helvetica", "Arial")
                FntNam = FntNam.Replace("SwitzerlandNarrow", "Arial Narrow")
                FntNam = FntNam.Replace("Switzerland", "Arial")
                FntNam = FntNam.Replace("TimesNewRoman", "Times New Roman")
                FntNam = FntNam.Replace("TimesRoman", "Times New Roman")
                FntNam = FntNam.Replace("NetworkEngineer2NE2", "Wingdings")
                FntNam = FntNam.Replace("Wingdings2", "Wingdings 2")
                FntNam = FntNam.Replace("BoldItalic", "|b1|i1") : FntNam = FntNam.Replace("Bold", "|b1")
                FntNam = FntNam.Replace("Italic", "|i1")
        End Select
        ' Checked after the Select, so it applies to whatever name the cases produced.
        If FntNam = "TimesBold" Then FntNam = "Times New Roman|b1"
        FontTextBuild = "{\f" & FntNam & ";" & TxtStr.Trim & "}"
    End Function

    ''' <summary>
    ''' Returns each image's index in ObjLst with its insertion point rounded to one decimal, in
    ''' list order. Callers sort the result and use the indices to reach the records.
    ''' </summary>
    Private Function GetImages(ByVal ObjLst As List(Of Object)) As List(Of PntIndType)
        Dim ImgOne As New PntIndType : GetImages = New List(Of PntIndType)
        For ObjCnt = 0 To ObjLst.Count - 1
            Dim CurObj As Object = ObjLst(ObjCnt)
            If TypeOf CurObj Is DsImageX Then
                Dim ImgTmp As DsImageX = CType(CurObj, DsImageX)
                ImgOne.ArrInd = ObjCnt : ImgOne.InsPnt = New PointXYZ(Math.Round(ImgTmp.InsPnt.X, 1), Math.Round(ImgTmp.InsPnt.Y, 1))
                GetImages.Add(ImgOne)
            End If
        Next
    End Function

    Private Function Pdf2Pnt(ByVal PdfPnt As PDFPoint) As PointXYZ
        ' PDF page Y grows downward, while the drawing's Y grows upward.
        Pdf2Pnt = New PointXYZ(0.0 + PdfPnt.X, 0.0 - PdfPnt.Y) 'must flip Y
    End Function

    ''' <summary>
    ''' Compares X and Y within ErrDis, which defaults to 1e-8. Z is compared only when ConElv is
    ''' True.
    ''' </summary>
    Private Function PntEqual(ByVal ChkPt1 As PointXYZ, ByVal ChkPt2 As PointXYZ, ByVal ConElv As Boolean,
                              Optional ErrDis As Double = 0.00000001) As Boolean
        PntEqual = False
        If Math.Abs(ChkPt1.X - ChkPt2.X) < ErrDis AndAlso Math.Abs(ChkPt1.Y - ChkPt2.Y) < ErrDis Then
            If ConElv Then
                If Math.Abs(ChkPt1.Z - ChkPt2.Z) < ErrDis Then PntEqual = True
            Else : PntEqual = True : End If
        End If
    End Function

    ''' <summary>
    ''' Radians to degrees. Zero returns at once, and pi gives 180.
    ''' </summary>
    Private Function Rad2DegX(ByVal InVal As Double) As Double
        If InVal = 0.0 Then
            Rad2DegX = 0.0 : Exit Function
        End If
        Rad2DegX = (InVal / (Math.PI)) * 180.0
    End Function
#End Region

End Module
