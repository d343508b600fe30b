' Loads the bitmap file behind a raster image entity, draws drawing entities onto an in-memory
' copy of it with GDI+, and writes the result to a new file that the image definition is then
' pointed to. The constructor reads the reference image and its definition, loads the file and
' creates the Graphics object; IsValid stays False when the file format is not supported.
' DrawObjects picks pen colour and width per entity and sends each entity, by its runtime type
' name, to DrawObject, to DrawVectors or to explosion into parts. The pen, colour, width and
' Graphics fields are shared by all drawing methods, so a colour or transform set by one call
' carries into the next. Save must come after drawing, and Dispose releases the bitmap, the GDI+
' objects and the two database objects opened in the constructor.
Imports System.Drawing
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports DotNetSupp


''' <summary>
''' Each instance is bound to one reference image for its whole life and holds GDI+ objects and
''' opened database objects, so it should be released through Dispose, for example inside a Using
''' block.
''' </summary>
Public Class ImgEditorObj
    Implements IDisposable
    ''' <summary>
    ''' Entità immagine di riferimento
    ''' </summary>
    Private _ImgRef As RasterImage
    ''' <summary>
    ''' Geometria di riferimento immagine
    ''' </summary>
    Private _ImgDef As RasterImageDef
    ''' <summary>
    ''' Fattore di conversione in altezza
    ''' </summary>
    Private _HgtFac As Double
    ''' <summary>
    ''' Fattore di conversione in larghezza
    ''' </summary>
    Private _WidFac As Double
    ''' <summary>
    ''' Immagine da modificare
    ''' </summary>
    Private _WrkBmp As New Bitmap(1, 1)
    ''' <summary>
    ''' Tecnica di disegno
    ''' </summary>
    Private _GraSys As Graphics
    ''' <summary>
    ''' Penna da utilizzare
    ''' </summary>
    Private _GraPen As Pen
    ''' <summary>
    ''' Variabile di gestione mamoria
    ''' </summary>
    Private _Disposed As Boolean = False
    ''' <summary>
    ''' Colore penna
    ''' </summary>
    Private _PenCol As Color
    ''' <summary>
    ''' Spessore penna penna
    ''' </summary>
    Private _PenWid As Single = 1
    ''' <summary>
    ''' Elenco dei formati di immagine supportati
    ''' </summary>
    Private ValFilTyp As New List(Of String)({".BMP", ".GIF", ".JPG", ".PNG", ".TIF"})
    ''' <summary>
    ''' Variabile di controllo
    ''' </summary>
    Private _ValImg As Boolean = False

    ''' <summary>
    ''' Procedura di disegno su immagine di elementi cad
    ''' </summary>
    ''' <param name="OidLst">Lista oggetti cad</param>
    ''' <param name="DrwCol">Colore di disegno</param>
    Public Sub DrawObjects(ByVal OidLst As List(Of ObjectId), ByVal DrwCol As String)

        ' When the constructor found no supported image file, _ValImg is False and _GraSys is
        ' Nothing, so the whole call does nothing instead of drawing on a missing Graphics object.
        If _ValImg Then

            ' Ciclo su elementi cad
            For Each eId As ObjectId In OidLst

                ' Leggo oggetto elemento
                Dim CurEnt As Entity = eId.GetObject(OpenMode.ForRead)

                ' Imposto colore e spessore
                _PenWid = WeightToPixel(CurEnt.LineWeight)

                ' Colour codes: "B" draws black and "W" draws white with a pen one pixel wider, so
                ' a lineweight of 0.30 mm gives 2 px in black and 3 px in white. "O" uses the
                ' entity's own colour, but pure white becomes black. Any other code keeps _PenCol
                ' from the previous entity or from the constructor.
                Select Case DrwCol
                    Case "B"
                        _PenCol = Color.Black
                    Case "W"
                        _PenCol = Color.White
                        _PenWid += 1
                    Case "O"
                        _PenCol = CurEnt.TrueColor
                        If (_PenCol.R = 255 AndAlso _PenCol.G = 255 AndAlso _PenCol.B = 255) Then _PenCol = Color.Black
                End Select
                ' A new pen is built for every entity, so the previous one is disposed first to
                ' avoid holding a GDI+ handle per entity.
                If _GraPen IsNot Nothing Then _GraPen.Dispose()
                _GraPen = New Pen(_PenCol, _PenWid)

                ' The dispatch compares type name strings, not types, so any class whose name is
                ' not listed, derived classes included, falls through to the explode branch.
                Select Case CurEnt.GetType.Name

                        ' Gestione blocchi
                    Case "BlockReference"

                        ' Leggo oggetto blocco
                        Dim BlkEnt As BlockReference = CurEnt

                        ' Lo esplodo
                        Dim ExpEnt As List(Of Entity) = BlkEnt.ExplodedObjects(False)

                        ' Disegno le entità
                        For Each dbEnt As DBObject In ExpEnt
                            ' Each exploded part goes to DrawObject, which only draws the type
                            ' names in its own Select; parts of other types, nested block
                            ' references among them, produce no output.
                            Me.DrawObject(dbEnt)
                        Next

                        ' Elimino gli oggetti
                        For Each dbEnt As DBObject In ExpEnt
                            dbEnt.Dispose()
                        Next

                        ' Gestione entità semplici
                    Case "Arc", "Circle", "Line", "RasterImage", "Solid", "DBText", "Spline"
                        ' These names go straight to DrawObject. "Polyline" is taken by the next
                        ' branch instead, so DrawObject's Polyline case is reached only for parts
                        ' that come out of an explosion.
                        Me.DrawObject(CurEnt)

                        ' Gestione entità polilinea
                    Case "Ellipse", "Face", "Polyline"
                        ' Recupero punti
                        Dim PntLst = CurEnt.Points(-1)
                        ' Disegno gli elementi
                        Call Me.DrawVectors(PntLst)

                        ' Gestione entità semplici
                    Case Else

                        ' Entities of any other type are exploded into simpler parts. A type that
                        ' cannot be exploded raises an exception that is swallowed, and its name
                        ' is echoed only while a debugger is attached, so the loop goes on with
                        ' the next entity.
                        Try

                            ' Recupero gli elementi
                            Dim ObjLst As New DBObjectCollection
                            ' Explode fills ObjLst with the parts; the entity itself is opened
                            ' ForRead and is not changed.
                            CurEnt.Explode(ObjLst)

                            ' An entity that explodes into nothing is skipped without drawing.
                            If ObjLst.Count > 0 Then

                                ' Ciclo gli elementi
                                For Each DbObj As DBObject In ObjLst

                                    ' Disegno oggetti
                                    Me.DrawObject(DbObj)

                                Next

                                ' Ciclo gli elementi
                                For Each DbObj As DBObject In ObjLst

                                    'Disposizione oggetti
                                    DbObj.Dispose()
                                Next

                            End If

                            ' Gestione errori
                        Catch ex As System.Exception

                            ' Scrivo il messaggio a schermo
                            If Debugger.IsAttached Then EchoString(ActEdt(), "DS> Object Type: " & CurEnt.GetType.Name, True)

                        End Try

                End Select

            Next

        End If

    End Sub
    ''' <summary>
    ''' Procedura per disegnare un solo elemento su immagine
    ''' </summary>
    ''' <param name="DrwObj"></param>
    Public Sub DrawObject(ByVal DrwObj As DBObject)

        ' VctLst collects an open chain of pixel points drawn as segments after the Select, and
        ' PlgLst collects a polygon that is filled. When both have points, only VctLst is drawn.
        Dim VctLst As New List(Of Point)
        Dim PlgLst As New List(Of Point)

        ' Identifico la tipologia di entità
        Select Case DrwObj.GetType.Name

            ' GDI+ DrawArc needs the bounding rectangle of the whole ellipse, so a temporary full
            ' circle with the arc's centre and radius is built only to read its extents.
            Case "Arc"

                Using ArcEnt As New Circle

                    ' The Using block disposes the entity passed in, so callers must not use
                    ' DrawObj after this method returns. The Circle, Line, Polyline, RasterImage,
                    ' Spline and DBText cases do the same.
                    Using LcsEnt As Arc = DrwObj

                        ' Calcolo il nuovo cerchio
                        ArcEnt.Center = LcsEnt.Center
                        ArcEnt.Radius = LcsEnt.Radius

                        ' Converto le estensioni da punti reali a pixel
                        Dim ImgPnts As List(Of Point) = PixelCoords(Me._ImgRef, ArcEnt.GeometricExtents.Points2D)

                        ' Height comes from converted points 0 and 1, width from points 1 and 2,
                        ' and point 1 is the rectangle's top-left corner. This relies on
                        ' PixelCoords returning at least three corner points in that order.
                        Dim BasHgt As Integer = Math.Abs(ImgPnts(1).Y - ImgPnts(0).Y)
                        Dim BasWid As Integer = Math.Abs(ImgPnts(2).X - ImgPnts(1).X)

                        Dim ArcRec As New Rectangle(ImgPnts(1).X, ImgPnts(1).Y, BasWid, BasHgt)
                        ' With the image Y axis pointing down, a counter-clockwise drawing arc
                        ' becomes a clockwise run on the bitmap. That is the positive sweep
                        ' direction in GDI+, so the run is started from the arc's end angle.
                        Dim StrAng As Single = GenMath.Math2Azimuth(LcsEnt.EndAngle) + 270
                        ' Results above 360 are brought back by one turn; exactly 360 is kept,
                        ' which GDI+ treats the same as 0.
                        StrAng = IIf(StrAng > 360, StrAng - 360, StrAng)
                        ' The sweep is the arc's total angle in degrees; a quarter arc of PI/2
                        ' radians sweeps 90.
                        Dim SweAng As Single = GenConvert.Rad2Deg(LcsEnt.TotalAngle)

                        ' Disegno l'oggetto
                        Me._GraSys.DrawArc(Me._GraPen, ArcRec, StrAng, SweAng)

                    End Using

                End Using

            ' A circle is drawn as an ellipse in the rectangle built from its extents, with the
            ' same point indexing as the arc case.
            Case "Circle"

                Using lcsEnt As Circle = DrwObj

                    ' Converto le estensioni da punti reali a pixel
                    Dim ImgPnts As List(Of Point) = PixelCoords(Me._ImgRef, lcsEnt.GeometricExtents.Points2D)

                    Dim BasHgt As Integer = Math.Abs(ImgPnts(1).Y - ImgPnts(0).Y)
                    Dim BasWid As Integer = Math.Abs(ImgPnts(2).X - ImgPnts(1).X)

                    Dim ArcRec As New Rectangle(ImgPnts(1).X, ImgPnts(1).Y, BasWid, BasHgt)

                    ' Disegno l'oggetto
                    Me._GraSys.DrawEllipse(Me._GraPen, ArcRec)

                End Using

            ' The two end points become one segment, drawn by the loop after the Select.
            Case "Line"

                Using lcsEnt As Line = DrwObj

                    VctLst.Add(PixelCoord(Me._ImgRef, lcsEnt.StartPoint))
                    VctLst.Add(PixelCoord(Me._ImgRef, lcsEnt.EndPoint))

                End Using

            ' Only vertex positions are read, so segments are straight lines between vertices, and
            ' any arc segment appears as its chord.
            Case "Polyline"

                Using l2d As Polyline = DrwObj

                    For vx As Integer = 0 To l2d.NumberOfVertices - 1

                        ' Disegno i lati
                        VctLst.Add(PixelCoord(Me._ImgRef, l2d.GetPoint3dAt(vx)))

                    Next

                    ' For a closed polyline the first point is appended again; four vertices give
                    ' five points and four segments.
                    If l2d.Closed Then

                        ' Chiudo l'oggetto
                        VctLst.Add(VctLst.Item(0))


                    End If


                End Using

            ' A raster entity cannot be drawn from its geometry, so the application exports the
            ' selected image to a BMP in the temp folder and pastes that file back over the
            ' current view window.
            Case "RasterImage"

                Using r2d As RasterImage = DrwObj

                    ' Compongo il file di destinazione
                    Dim SrcFilNam As String = String.Concat(IO.Path.GetTempPath, "TEMPFILE.BMP")

                    ' Assegno il set di selezione
                    Dim OidArr() As ObjectId = {r2d.ObjectId}
                    ' The implied selection makes the raster the document's active selection set,
                    ' which Export then writes.
                    ActEdt.SetImpliedSelection(OidArr)
                    Dim AllSet = Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication.ActiveDocument.ActiveSelectionSet

                    ' Esporto l'area da figura
                    Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication.ActiveDocument.Export(SrcFilNam.Replace(".BMP", ""), "BMP", AllSet)
                    ' The selection set is deleted and the implied selection cleared so the raster
                    ' does not stay selected after the export.
                    AllSet.Delete()
                    AllSet = Nothing
                    ActEdt.SetImpliedSelection(New ObjectId() {})

                    ' Carico l'immagine come oggetto immagine
                    If System.IO.File.Exists(SrcFilNam) Then

                        ' Corners 1 and 3 of the current view window are converted to pixels and
                        ' used as the top-left and bottom-right of the paste area.
                        Dim CurFrm As List(Of Point3d) = ActEdt.CurrWindow

                        Dim VcMin As Point = PixelCoord(Me._ImgRef, CurFrm(1))
                        Dim VcMax As Point = PixelCoord(Me._ImgRef, CurFrm(3))

                        Dim imgSrc As Bitmap = Bitmap.FromFile(SrcFilNam)
                        ' Pixels in the editor background colour become transparent, so only the
                        ' exported content covers the working bitmap.
                        imgSrc.MakeTransparent(ActEdt.BackColor)

                        Dim WinHgt As Integer = VcMax.X - VcMin.X
                        Dim WinWid As Integer = VcMax.Y - VcMin.Y

                        Dim SrcRec As New Rectangle(0, 0, imgSrc.Width, imgSrc.Height)
                        Dim DetRec As New Rectangle(VcMin.X, VcMin.Y, WinHgt, WinWid)

                        ' Copio l'immagine
                        Me._GraSys.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                        Me._GraSys.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighQuality
                        ' The exported bitmap is scaled from its full size into the destination
                        ' rectangle. The quality settings above stay on _GraSys for every later
                        ' drawing call.
                        Me._GraSys.DrawImage(imgSrc, DetRec, SrcRec, GraphicsUnit.Pixel)
                        imgSrc.Dispose()

                    End If

                End Using

            ' A solid stores its third and fourth corners crosswise, so they are read as 0, 1, 3,
            ' 2 to trace the outline in order before it is filled with the pen colour.
            Case "Solid"

                Dim s2d As Solid = DrwObj

                PlgLst.Add(PixelCoord(Me._ImgRef, s2d.GetPointAt(0)))
                PlgLst.Add(PixelCoord(Me._ImgRef, s2d.GetPointAt(1)))

                PlgLst.Add(PixelCoord(Me._ImgRef, s2d.GetPointAt(3)))
                PlgLst.Add(PixelCoord(Me._ImgRef, s2d.GetPointAt(2)))

            Case "Spline"

                Using s2d As Spline = DrwObj

                    ' Only splines that carry fit points are drawn, as a cardinal curve through
                    ' those points; a spline defined only by control points draws nothing.
                    If s2d.HasFitData Then

                        Dim PntLst As New List(Of Point)
                        For n As Integer = 0 To s2d.NumFitPoints - 1
                            PntLst.Add(PixelCoord(Me._ImgRef, s2d.GetFitPointAt(n)))
                        Next
                        ' An open spline draws an open curve, and a closed one lets GDI+ join the
                        ' last fit point back to the first.
                        If Not s2d.Closed Then
                            Me._GraSys.DrawCurve(Me._GraPen, PntLst.ToArray)
                        Else
                            Me._GraSys.DrawClosedCurve(Me._GraPen, PntLst.ToArray)
                        End If

                    End If

                End Using

            Case "DBText"

                Using TxtEnt As DBText = DrwObj

                    ' Trovo l'area di testo
                    Dim PntLst As List(Of Point3d) = TxtEnt.Boundary

                    ' Ottengo la conversione in pixel
                    Dim PxlLst As List(Of Point) = PixelCoords(Me._ImgRef, PntLst)

                    ' Ricavo l'inizio della scrittura
                    Dim PxlOrg As Point = PxlLst.Item(1)

                    ' Ricavo l'altezza
                    Dim FntHgt As Single = TxtEnt.Height * Me._HgtFac

                    ' Font name and style are read from the text style record of the entity.
                    Using stlTxt As TextStyleTableRecord = TxtEnt.TextStyleId.GetObject(OpenMode.ForRead)

                        ' Gestisco il tipo di font
                        Dim sName As String = stlTxt.Font.TypeFace
                        ' When GenStrings.IsValid rejects the typeface name, a fixed GDI+ font
                        ' name is used instead.
                        sName = IIf(GenStrings.IsValid(sName), sName, "MS Sans Serif")

                        ' Gestisco gli stili 
                        Dim sStyle As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular

                        ' Bold and italic flags map to a GDI+ style, and both together combine
                        ' with Or; neither leaves Regular.
                        If stlTxt.Font.Bold And Not stlTxt.Font.Italic Then

                            sStyle = System.Drawing.FontStyle.Bold

                        ElseIf Not stlTxt.Font.Bold And stlTxt.Font.Italic Then

                            sStyle = System.Drawing.FontStyle.Italic

                        ElseIf stlTxt.Font.Bold And stlTxt.Font.Italic Then

                            sStyle = System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic

                        End If

                        ' The size is given in pixels, whatever the bitmap's resolution.
                        Dim drwFont As New Font(sName, FntHgt, sStyle, GraphicsUnit.Pixel)
                        ' Text is filled with the current pen colour, so the "W" code also whitens
                        ' text.
                        Dim drwBrush As New SolidBrush(Me._PenCol)
                        PxlOrg = New Point(PxlOrg.X - 7, PxlOrg.Y - 7)

                        ' Recupero l'angolo
                        Dim StrAng As Double = SupExtMath.Azimuth(PntLst.Item(1), PntLst.Item(2))

                        ' Within the tolerance of 90 the text is drawn without rotation. Any other
                        ' angle rotates the Graphics by that angle plus 270 around the text
                        ' origin, for example 45 gives 315, and the string is then drawn at the
                        ' new origin (0,0).
                        If Not GenDouble.FuzzEqual(StrAng, 90, 0.00000001) Then

                            Dim SndAng As Double = StrAng + 270
                            Me._GraSys.TranslateTransform(GenInteger.ToSingle(PxlOrg.X), GenInteger.ToSingle(PxlOrg.Y))
                            Me._GraSys.RotateTransform(GenDouble.ToSingle(SndAng))
                            Me._GraSys.DrawString(TxtEnt.TextString, drwFont, drwBrush, New PointF())
                            ' The transform is reset at once so later entities are not drawn
                            ' translated and rotated.
                            Me._GraSys.ResetTransform()

                        Else

                            Me._GraSys.DrawString(TxtEnt.TextString, drwFont, drwBrush, PxlOrg)

                        End If

                        ' Font and brush are made per text entity and released here.
                        drwBrush.Dispose()
                        drwFont.Dispose()

                    End Using

                End Using

        End Select

        ' Disegno il vettore
        If VctLst.Count > 0 Then
            ' Each pair of consecutive points becomes one segment, so N points draw N-1 lines and
            ' a single point draws nothing.
            For Px As Integer = 0 To VctLst.Count - 2

                Me._GraSys.DrawLine(Me._GraPen, VctLst(Px + 0), VctLst(Px + 1))

            Next
        ElseIf PlgLst.Count > 0 Then
            ' The Solid polygon is filled with a brush in the current pen colour instead of being
            ' outlined.
            Using FilBrs As New SolidBrush(Me._PenCol)
                Me._GraSys.FillPolygon(FilBrs, PlgLst.ToArray)
            End Using
        End If

    End Sub
    ''' <summary>
    ''' Procedura di disegno per vettori su immagine
    ''' </summary>
    ''' <param name="PntLst">Lista punti vettore</param>
    Public Sub DrawVectors(ByVal PntLst As List(Of Point3d))

        ' --------------------------------------------------------------------------------------------------
        ' Imposto la variabile locale per il controllo di abilitazione
        ' --------------------------------------------------------------------------------------------------
        If Me._ValImg Then

            ' Points are converted to pixels and joined as an open chain; no closing segment is
            ' added, so a closed shape needs its first point repeated at the end.
            Dim VctLst As New List(Of Point)(PntLst.Count)

            ' --------------------------------------------------------------------------------------------------
            ' Trasformo i pnti in coordinate immagine
            ' --------------------------------------------------------------------------------------------------
            For Each Pb3 As Point3d In PntLst
                VctLst.Add(PixelCoord(Me._ImgRef, Pb3))
            Next
            ' --------------------------------------------------------------------------------------------------
            ' Emetto l'aggiornamento per l'immagine
            ' --------------------------------------------------------------------------------------------------
            For Px As Integer = 0 To VctLst.Count - 2
                ' Draws with the pen left by the last PenColor, PenWidth or DrawObjects call.
                Me._GraSys.DrawLine(Me._GraPen, VctLst(Px + 0), VctLst(Px + 1))
            Next

        End If

    End Sub
    ''' <summary>
    ''' Procedura di cancellazione di un'area su immagine
    ''' </summary>
    ''' <param name="PntLst">Lista punti vettore</param>
    Public Sub EraseArea(ByVal PntLst As List(Of Point3d))

        ' --------------------------------------------------------------------------------------------------
        ' Imposto la variabile locale per il controllo di abilitazione
        ' --------------------------------------------------------------------------------------------------
        If Me._ValImg Then

            ' Points are converted the same way as in DrawVectors, but the polygon is filled with
            ' white whatever the pen colour is.
            Dim VctLst As New List(Of Point)(PntLst.Count)

            ' --------------------------------------------------------------------------------------------------
            ' Trasformo i pnti in coordinate immagine
            ' --------------------------------------------------------------------------------------------------
            For Each Pb3 As Point3d In PntLst
                VctLst.Add(PixelCoord(Me._ImgRef, Pb3))
            Next
            ' --------------------------------------------------------------------------------------------------
            ' Emetto l'aggiornamento per l'immagine
            ' --------------------------------------------------------------------------------------------------
            Me._GraSys.FillPolygon(Brushes.White, VctLst.ToArray)

        End If

    End Sub
    ''' <summary>
    ''' Proprietà di controllo immagine
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property IsValid As Boolean
        Get
            ' True only when the constructor found a supported file and built the Graphics object;
            ' all drawing and saving calls depend on it.
            Return Me._ValImg
        End Get
    End Property
    ''' <summary>
    ''' Costruttore della classe
    ''' </summary>
    ''' <param name="RefOid">Identificativio oggetto immagine di riferimento</param>
    Public Sub New(ByVal RefOid As ObjectId)

        ' ----------------------------------------------------------------
        ' Recupero i dati dell'immagine di riferimento
        ' ----------------------------------------------------------------
        Me._ImgRef = RefOid.GetObject(OpenMode.ForRead)
        ' The definition holds the source file name and the image size in pixels, both used below.
        Me._ImgDef = Me._ImgRef.ImageDefId.GetObject(OpenMode.ForRead)
        ' ----------------------------------------------------------------
        ' Verifico esista realmente l'immagine di riferimento
        ' ----------------------------------------------------------------
        If Me.ValFilTyp.Contains(System.IO.Path.GetExtension(Me._ImgDef.SourceFileName.ToUpper)) Then
            ' ----------------------------------------------------------------
            ' Carico il disegno come figura
            ' ----------------------------------------------------------------
            Dim FilImg As Bitmap = Bitmap.FromFile(Me._ImgDef.SourceFileName)
            ' ----------------------------------------------------------------
            ' Assegno l'immagine di riferimento
            ' ----------------------------------------------------------------
            Me._WrkBmp = New Bitmap(FilImg)
            ' ----------------------------------------------------------------
            ' Creo un oggetto grafico per disegnare sull'immagine
            ' ----------------------------------------------------------------
            Me._GraSys = Graphics.FromImage(Me._WrkBmp)
            ' Antialiasing applies to all later lines, curves and text on the working bitmap.
            Me._GraSys.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            Me._GraSys.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            Me._GraPen = New Pen(Color.Black, Me._PenWid)
            ' The working bitmap is a new copy, so the loaded file image is disposed right away,
            ' which also releases the lock GDI+ keeps on a file opened with FromFile.
            FilImg.Dispose()
            ' ----------------------------------------------------------------
            ' Calcolo i fattori di conversione
            ' ----------------------------------------------------------------
            Me._HgtFac = Me._ImgDef.Size.Y / Me._ImgRef.Height
            Me._WidFac = Me._ImgDef.Size.X / Me._ImgRef.Width
            ' ----------------------------------------------------------------
            ' Imposto il colore della penna
            ' ----------------------------------------------------------------
            Me._PenCol = Color.Black
            ' ----------------------------------------------------------------
            ' Definisco la variabile di controllo
            ' ----------------------------------------------------------------
            Me._ValImg = True

        End If

    End Sub
    ''' <summary>
    ''' Setting the colour rebuilds the pen with the current width, and setting the width rebuilds
    ''' it with the current colour.
    ''' </summary>
    Public Property PenColor As System.Drawing.Color
        Set(value As System.Drawing.Color)
            Me._PenCol = value
            Me._GraPen = New Pen(Me._PenCol, Me._PenWid)
        End Set
        Get
            Return Me._PenCol
        End Get
    End Property

    Public Property PenWidth As Single
        Set(value As Single)
            Me._PenWid = value
            Me._GraPen = New Pen(Me._PenCol, Me._PenWid)
        End Set
        Get
            Return Me._PenWid
        End Get
    End Property
    ''' <summary>
    ''' Procedura di salvataggio del file immagine corrente
    ''' </summary>
    Public Sub Save()

        ' The bitmap is not written over the current file. A new file name is derived from the
        ' active file, the image is saved there, and the definition is pointed to that file, with
        ' an update posted for the old path and the new one.
        If Me._ValImg Then

            ' Aggiorno l'immagine
            Call ImgCmdUtils.PostImageUpdate(Me._ImgDef.ObjectId, Me._ImgDef.ActiveFileName)

            ' Creo un nuovo file immagine
            Dim ImgNewPth As String = ImgCmdUtils.NewImageName(Me._ImgDef.ActiveFileName)

            ' Aggiorno l'immagine
            Call ImgCmdUtils.PostImageUpdate(Me._ImgDef.ObjectId, ImgNewPth)

            ' Salvo l'immagine
            GenImage.SaveByStream(Me._WrkBmp, ImgNewPth)

            ' Aggiorno il disegno
            Call Me._ImgDef.SetBitmap(ImgNewPth)

        End If

    End Sub
    ''' <summary>
    ''' Dispose della variabile
    ''' </summary>
    ''' <param name="Disposing"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub Dispose(ByVal Disposing As Boolean)

        ' Repeated calls release nothing twice, because every release happens only on the first
        ' call.
        If Not Me._Disposed Then

            If (Disposing) Then

                ' Distruggo le variabili temporanee
                If Me._GraPen IsNot Nothing Then Me._GraPen.Dispose()
                ' The Graphics is released before the bitmap it draws on.
                If Me._GraSys IsNot Nothing Then Me._GraSys.Dispose()
                Me._WrkBmp.Dispose()

                ' Distruggo le variabili
                Me._ImgRef.Dispose()
                ' The reference image and its definition opened in the constructor are disposed
                ' with the object.
                Me._ImgDef.Dispose()

            End If

        End If

        ' The flag is set even when Disposing is False, so a later call with True releases
        ' nothing.
        Me._Disposed = True

    End Sub
    ''' <summary>
    ''' Dispose della classe
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dispose() Implements IDisposable.Dispose

        Me.Dispose(True)
        ' Managed resources were already released, so the finalizer is no longer needed.
        GC.SuppressFinalize(Me)

    End Sub
    ''' <summary>
    ''' Funzione per ricondurre lo spessore a Pixel
    ''' </summary>
    ''' <param name="ChkWgt"></param>
    ''' <returns></returns>
    Private Function WeightToPixel(ByVal ChkWgt As LineWeight) As Single

        ' Any lineweight not listed, such as ByLayer, ByBlock or Default, keeps the 1 px default.
        Dim RsWgt As Single = 1

        ' Lineweights in hundredths of a millimetre are mapped to whole pixel widths that grow in
        ' steps: 0.25 to 0.40 mm give 2 px, 0.50 mm gives 3 px and 2.11 mm gives 13 px.
        Select Case ChkWgt

            Case LineWeight.LineWeight000
                RsWgt = 1

            Case LineWeight.LineWeight005
                RsWgt = 1

            Case LineWeight.LineWeight009
                RsWgt = 1

            Case LineWeight.LineWeight013
                RsWgt = 1

            Case LineWeight.LineWeight015
                RsWgt = 1

            Case LineWeight.LineWeight018
                RsWgt = 1

            Case LineWeight.LineWeight020
                RsWgt = 1

            Case LineWeight.LineWeight025
                RsWgt = 2

            Case LineWeight.LineWeight030
                RsWgt = 2

            Case LineWeight.LineWeight035
                RsWgt = 2

            Case LineWeight.LineWeight040
                RsWgt = 2

            Case LineWeight.LineWeight050
                RsWgt = 3

            Case LineWeight.LineWeight053
                RsWgt = 3

            Case LineWeight.LineWeight060
                RsWgt = 3

            Case LineWeight.LineWeight070
                RsWgt = 4

            Case LineWeight.LineWeight080
                RsWgt = 4

            Case LineWeight.LineWeight090
                RsWgt = 5

            Case LineWeight.LineWeight100
                RsWgt = 6

            Case LineWeight.LineWeight106
                RsWgt = 6

            Case LineWeight.LineWeight120
                RsWgt = 7

            Case LineWeight.LineWeight140
                RsWgt = 9

            Case LineWeight.LineWeight158
                RsWgt = 11

            Case LineWeight.LineWeight200
                RsWgt = 12

            Case LineWeight.LineWeight211
                RsWgt = 13

        End Select

        Return RsWgt

    End Function

End Class
