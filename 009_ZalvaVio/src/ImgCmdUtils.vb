' Implements the drawing commands for raster IMAGE entities. They move, scale and clip images,
' copy images through the clipboard, cut windowed regions into new files or pixel blocks, merge
' tile grids, export to PDF, and read or write world files. Most commands follow one pattern:
' prompt on the active editor, stop at the first non-OK status, then open one transaction on the
' active database, change entities or raster definitions, and commit. Several commands rewrite
' image files on disk and then reload or repoint the raster definition. Processor also records
' each definition's old and new file names through PostImageUpdate in the shared AppSupport
' dictionary. GetOrSelectImage, PolarPoint, AngleFromX and ReadWorldFile are private helpers
' shared by the commands.
Imports System.IO

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports O2S.Components.PDF4NET
Imports O2S.Components.PDF4NET.Graphics

Imports IntelliCAD.ApplicationServices
Imports IntelliCAD.EditorInput

Partial Public Module ImgCmdUtils

  ''' <summary>
  ''' One record per image accepted by Consolidate. The horizontal and vertical merge passes grow
  ''' RefWid, RefHgt and InsPnt here as neighbours are absorbed, and the final loop rebuilds each
  ''' surviving image's Orientation from them.
  ''' </summary>
  Private Structure ImgIndType
    ''' <summary>
    ''' Position of the image in collection order when the record was built. It is written but the
    ''' merge logic does not read it.
    ''' </summary>
    Dim ArrInd As Integer
    ''' <summary>
    ''' Object id of the RasterImage; used to find the record again and to queue merged-away images
    ''' for erasing.
    ''' </summary>
    Dim RefOid As ObjectId
    ''' <summary>
    ''' Drawing-unit width of the image reference, summed across a row during the horizontal merge.
    ''' </summary>
    Dim RefWid As Double
    ''' <summary>
    ''' Drawing-unit height of the image reference, summed down a column during the vertical merge.
    ''' </summary>
    Dim RefHgt As Double
    ''' <summary>
    ''' Corner 0 from Corners, the corner ScaleRotate treats as lower-left; it is the sort key and
    ''' the origin for the rebuilt Orientation.
    ''' </summary>
    Dim InsPnt As Point3d
    ''' <summary>
    ''' Active file of the raster definition; merged bitmaps are written back over this file.
    ''' </summary>
    Dim FilNam As String
  End Structure

  ''' <summary>
  ''' Moves, scales and rotates the selected images so that a base point and reference point land on
  ''' a new pair of points. It can then bring every entity crossing the moved images above them in
  ''' the draw order.
  ''' </summary>
  Public Sub AlignFloat()

    ' Exits before any prompt when HasImages finds nothing, so the user is not asked for four
    ' points in vain.
    If Not HasImages(ActEdt) Then
      EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      Exit Sub
    End If

    SetCommandHelp(ActEdt, "")

    Dim PmtPtOpt As New PromptPointOptions(vbCrLf & "DS> Image Base Point:")
    Dim BasPnt As PromptPointResult = ActEdt.GetPoint(PmtPtOpt)
    If BasPnt.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    PmtPtOpt = New PromptPointOptions(vbCrLf & "DS> Image Reference Point:")
    Dim RefPnt As PromptPointResult = ActEdt.GetPoint(PmtPtOpt)
    If RefPnt.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    PmtPtOpt = New PromptPointOptions(vbCrLf & "DS> New Base Point:")
    Dim NewBas As PromptPointResult = ActEdt.GetPoint(PmtPtOpt)
    If NewBas.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    PmtPtOpt = New PromptPointOptions(vbCrLf & "DS> New Reference Point:")
    Dim NewRef As PromptPointResult = ActEdt.GetPoint(PmtPtOpt)
    If NewRef.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    ' The keyword answer is read again inside the loop and after it; "Yes" turns on the crossing
    ' selection and the draw order change.
    Dim PmtKwdOpt As New PromptKeywordOptions(vbCrLf & "DS> Float Geometry:")
    PmtKwdOpt.Keywords.Add("Yes")
    PmtKwdOpt.Keywords.Add("No")
    PmtKwdOpt.Keywords.Default = "Yes"
    Dim KwdPmt As PromptResult = ActEdt.GetKeywords(PmtKwdOpt)
    If KwdPmt.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    Dim Fillst As New List(Of TypedValue)
    Fillst.Add(New TypedValue(DxfCode.Start, "IMAGE"))

    ActEdt.WriteMessage(vbLf & "DS> Select Images to Process ...")
    Dim Selfil As New SelectionFilter(Fillst.ToArray)
    Dim SelSet As PromptSelectionResult = ActEdt.GetSelection(Selfil)
    If SelSet.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    'Calculate Insertion Rotation and Scale Factor
    Dim AliRot As Double = 0
    Dim VecMov As Vector3d = BasPnt.Value.GetVectorTo(NewBas.Value)
    ' Scale is NewDis / RefDis, so the base and reference points must differ for the factor to be
    ' finite.
    Dim RefDis As Double = DistanceTo(BasPnt.Value, RefPnt.Value, False)
    Dim NewDis As Double = DistanceTo(NewBas.Value, NewRef.Value, False)

    'Calculate Insertion Offset
    Dim IntPnt As New Point3d
    ' A positive return is taken as an intersection of the two direction lines in IntPnt. The
    ' rotation is then the angle there from the first line's direction (base to reference) to the
    ' second's. Otherwise the rotation is the difference of the two azimuths, with 360 added
    ' before normalizing.
    If PntIntDirDir(BasPnt.Value, RefPnt.Value, NewBas.Value, NewRef.Value, IntPnt) > 0 Then
      AliRot = Angle3P(IntPnt, IntPnt + BasPnt.Value.GetVectorTo(RefPnt.Value), IntPnt + NewBas.Value.GetVectorTo(NewRef.Value), False)
    Else
      AliRot = AzimuthNormal(Azimuth(BasPnt.Value, RefPnt.Value) + 360) - _
          AzimuthNormal(Azimuth(NewBas.Value, NewRef.Value) + 360)
    End If

    'Process the Selection Set
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction

      'Manage the Draw Order
      Dim BakLst As New List(Of ObjectId)
      ' Model space is opened for write so its draw order table can also be opened for write and
      ' changed in the same transaction.
      Dim ModBtr As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
      Dim DwgOrd As DrawOrderTable = CurTrn.GetObject(ModBtr.DrawOrderTableId, OpenMode.ForWrite)

      ' Displacement comes first so that the old base point sits on NewBas; scaling and rotation
      ' both pivot about NewBas after that. Because the scaling is uniform and both pivot on the
      ' same point, those two steps give the same result in either order.
      For Each ObjId As ObjectId In SelSet.Value.GetObjectIds
        Dim CurRst As RasterImage = ObjId.GetObject(OpenMode.ForWrite)
        CurRst.TransformBy(Matrix3d.Displacement(VecMov))
        CurRst.TransformBy(Matrix3d.Scaling(NewDis / RefDis, NewBas.Value))
        CurRst.TransformBy(Matrix3d.Rotation(ToRadians(AliRot), New Vector3d(0, 0, 1), NewBas.Value))

        ' After an image is transformed, its new corners form a crossing polygon. Every entity the
        ' polygon touches, other than the image itself, is gathered into BakLst.
        If KwdPmt.StringResult = "Yes" Then
          Dim CurPly As PromptSelectionResult = ActEdt.SelectCrossingPolygon(
              SupGenPntCollection.ToCollection(Corners(CurRst)), New SelectionFilter(
              New TypedValue() {New TypedValue(DxfCode.Start, "*")}))
          If CurPly.Status = PromptStatus.OK Then
            For Each BakOid As ObjectId In CurPly.Value.GetObjectIds
              If Not BakOid.Equals(ObjId) Then
                SupGenObjectId.CheckAdd(BakLst, BakOid)
              End If
            Next
          End If
        End If

      Next

      ' The draw order changes once, after every image is handled, so all gathered entities rise
      ' together; an empty list leaves the table untouched.
      If (KwdPmt.StringResult = "Yes") And (BakLst.Count > 0) Then
        DwgOrd.MoveToTop(SupGenObjectId.ToCollection(BakLst))
      End If

      CurTrn.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Rebuilds a windowed part of an image as a block made of coloured unit squares. Each run of
  ''' identical pixels becomes one scaled insert of a shared one-unit square block. One insert of
  ''' the new block is then placed over the window, scaled back to drawing size.
  ''' </summary>
  Public Sub Block()

    SetCommandHelp(ActEdt, "")

    'Select the image
    Dim RasIds As ObjectId = GetOrSelectImage()
    If Not RasIds.IsValid Then
      Exit Sub
    End If

    'Collect the area corners
    Dim PmtPtOpt As New PromptPointOptions(vbCrLf & "DS> First Corner): ")
    Dim CrnPt1 As PromptPointResult = ActEdt.GetPoint(PmtPtOpt)
    If CrnPt1.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    Dim PmtCnrOpt As New PromptCornerOptions(vbCrLf & "DS> Other Corner): ", CrnPt1.Value)
    Dim CrnPt2 As PromptPointResult = ActEdt.GetCorner(PmtCnrOpt)
    If CrnPt2.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    'Setup for extraction
    Dim UseScl As Double = 0
    ' The extents start at the first corner and are grown by both corners, so MinPoint and
    ' MaxPoint come out right whichever way the window was dragged.
    Dim CnrExt As New Extents3d(CrnPt1.Value, CrnPt1.Value)
    CnrExt.AddPoint(CrnPt1.Value)
    CnrExt.AddPoint(CrnPt2.Value)

    ' The bound block gets a fresh DateTimeKey name. The fixed BlkNam text is stored in Comments
    ' to find the shared unit block again.
    Dim BndNam As String = DateTimeKey(Nothing)
    Dim BlkNam As String = "ImageBind Pixel"

    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction

      Dim ModBtr As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
      Dim BlkTbl As BlockTable = CurTrn.GetObject(ActDbs.BlockTableId, OpenMode.ForWrite)
      Dim RasRst As RasterImage = RasIds.GetObject(OpenMode.ForRead)
      Dim RasDef As RasterImageDef = CurTrn.GetObject(RasRst.ImageDefId, OpenMode.ForRead)
      Dim BotPix As Point = PixelCoord(RasRst, New Point3d(CnrExt.MinPoint.X, CnrExt.MaxPoint.Y, 0))
      Dim TopPix As Point = PixelCoord(RasRst, New Point3d(CnrExt.MaxPoint.X, CnrExt.MinPoint.Y, 0))

      ' The region is written to a fixed temporary PNG and then read back as a bitmap; the file is
      ' deleted once the bitmap is released.
      Dim TstFil As String = Path.GetTempPath & "\tempfile.png"
      SaveRegion(RasRst, CnrExt, TstFil, True)


      ' RegImg is disposed when this Using block ends, which happens before File.Delete runs on
      ' the temporary file.
      Using RegImg As Bitmap = LoadByStream(TstFil)
        Dim ImgWid As Integer = RegImg.Width
        Dim ImgHgt As Integer = RegImg.Height


        Using LckRst As New LockedBitmap(RegImg)
          Dim BlkOid As ObjectId = ObjectId.Null

          ' Looks for an anonymous block whose Comments equal BlkNam, so repeated runs reuse one
          ' unit-square definition instead of adding a new one each time.
          For Each RecOid As ObjectId In BlkTbl
            Dim BlkRec As BlockTableRecord = CurTrn.GetObject(RecOid, OpenMode.ForRead)
            If BlkRec.IsAnonymous AndAlso (BlkRec.Comments = BlkNam) Then
              BlkOid = BlkRec.ObjectId
              Exit For
            End If
          Next

          If BlkOid = ObjectId.Null Then
            Using BlkRec As New BlockTableRecord

              'Add and modify the base block
              BlkRec.Name = "*U"
              BlkRec.Comments = BlkNam
              BlkTbl.Add(BlkRec)
              CurTrn.AddNewlyCreatedDBObject(BlkRec, True)
              BlkOid = BlkRec.ObjectId
              ' The square spans x 0..1 and y 0..-1, hanging below and to the right of its origin,
              ' so a pixel at column X and row Y placed at (X, -Y) covers its own cell. ByBlock
              ' colour lets each insert show its own pixel colour.
              Dim BlkSld As Solid = New Solid(New Point3d(0, 0, 0),
                                              New Point3d(1, 0, 0),
                                              New Point3d(0, -1, 0),
                                              New Point3d(1, -1, 0))
              BlkSld.ColorIndex = 0 'ByBlock
              BlkRec.AppendEntity(BlkSld)
              CurTrn.AddNewlyCreatedDBObject(BlkSld, True)
            End Using
          End If

          Dim DatNow As Date = Now()
          ' Tolerance passed to IsSimilar, so pixels close to white count as background and
          ' produce no geometry.
          Dim ClrFzz As Byte = 20
          Dim OptMod As Integer = 0
          EchoString(ActEdt, "DS> Building Block Definition ... ", False)
          DoEvents()
          Using BndRec As New BlockTableRecord

            'Add the bound block
            BndRec.Name = BndNam
            BlkTbl.Add(BndRec)
            CurTrn.AddNewlyCreatedDBObject(BndRec, True)

            'Change all transparent pixels to white
            For Y As Integer = 0 To ImgHgt - 1
              For X As Integer = 0 To ImgWid - 1
                If LckRst.GetPixel(X, Y).A = 0 Then LckRst.SetPixel(X, Y, Color.White)
              Next
            Next

            'Loop through entire image
            For Y As Integer = 0 To ImgHgt - 1
              For X As Integer = 0 To ImgWid - 1
                Dim CurClr As Color = LckRst.GetPixel(X, Y)

                'Must not be white
                If Not IsSimilar(CurClr, Color.White, ClrFzz) Then
                  Dim VirHgt As Integer = 1
                  Dim VirWid As Integer = 1

                  'Only search this width to the immediate right for similar colors
                  If OptMod = 0 Then 'Blks
                    If X < ImgWid - 1 Then
                      ' The run grows to the right only while colours are exactly equal, unlike
                      ' the fuzzy white test. Each absorbed pixel is painted white so the outer
                      ' loop, which still visits those columns, ignores it.
                      If LckRst.GetPixel(X + 1, Y) = CurClr Then

                        'Loop through to the end of all similars
                        For IniPos As Integer = X + 1 To ImgWid - 1
                          If Not LckRst.GetPixel(IniPos, Y) = CurClr Then
                            Exit For
                          End If

                          'Mark the window position white and check
                          LckRst.SetPixel(IniPos, Y, Color.White)
                          VirWid += 1
                        Next

                      End If
                    End If

                    'Extend the current window width down the image
                    If VirWid > 1 Then
                      If Y < ImgHgt - 1 Then

                        'Check each line down for a full width match
                        For SchPos As Integer = Y + 1 To ImgHgt - 1
                          Dim RowPix As Integer = 0
                          For ChkPix As Integer = X To X + VirWid - 1
                            If Not LckRst.GetPixel(ChkPix, SchPos) = CurClr Then
                              Exit For
                            End If
                            RowPix += 1
                          Next
                          If RowPix <> VirWid Then
                            Exit For
                          End If

                          'Do the coloring
                          For ChkPix As Integer = X To X + VirWid - 1
                            LckRst.SetPixel(ChkPix, SchPos, Color.White)
                          Next

                          'Increment the virtual height counter
                          VirHgt += 1
                        Next

                      End If
                    End If
                  End If

                  'Set this color
                  If OptMod < 2 Then

                    'Add a block
                    Dim BlkPos As New Point3d(CDbl(X), CDbl(-Y), 0)
                    Using BtrRec As New BlockReference(BlkPos, BlkOid)
                      BtrRec.Color = System2Color(CurClr)
                      BtrRec.ScaleFactors = New Scale3d(VirWid, VirHgt, 1)
                      BndRec.AppendEntity(BtrRec)
                      CurTrn.AddNewlyCreatedDBObject(BtrRec, True)
                    End Using

                  Else

                    'Add a solid
                    Dim BltRec As New Solid(New Point3d(X + 0, -Y + 0, 0),
                                            New Point3d(X + 1, -Y + 0, 0),
                                            New Point3d(X + 0, -Y - 1, 0),
                                            New Point3d(X + 1, -Y - 1, 0))
                    BltRec.Color = System2Color(CurClr)
                    BndRec.AppendEntity(BltRec)
                    CurTrn.AddNewlyCreatedDBObject(BltRec, True)

                  End If
                End If
              Next
            Next

          End Using
          ' Reports the elapsed seconds on the same line as the earlier progress message, which
          ' was echoed without a line end.
          EchoString(ActEdt, "DS> Building Block Definition ... " & Now.Subtract(DatNow).TotalSeconds.ToString("0.00 Seconds"), True)
          DoEvents()

          'Calculate scale compensation
          Dim WidDel As Double = Width(CnrExt) / RegImg.Width
          Dim HgtDel As Double = Height(CnrExt) / RegImg.Height
          ' The averaged factor is used only in the closing message; the insert itself uses
          ' separate X and Y factors.
          UseScl = DivideBy(Add(WidDel, HgtDel), 2)

          'Create the bound insert
          Using BtrRef As New BlockReference(UpperLeft(CnrExt), BlkTbl.Item(BndNam))
            BtrRef.SetDatabaseDefaults()
            BtrRef.ScaleFactors = New Scale3d(WidDel, HgtDel, 1)

            'Migrate some object information
            BtrRef.Layer = RasRst.Layer
            BtrRef.Color = RasRst.Color

            'Add the new insert
            ModBtr.AppendEntity(BtrRef)
            CurTrn.AddNewlyCreatedDBObject(BtrRef, True)

          End Using
        End Using
      End Using

      'Remove the temporary file
      File.Delete(TstFil)

      EchoString(ActEdt, "DS> Committing Transaction ... ", False)
      DoEvents()
      CurTrn.Commit()
      EchoString(ActEdt, "DS> Committing Transaction ... Done.", True)
      DoEvents()

      'Notify user of results
      EchoString(ActEdt, "DS> One insert of " & BndNam & " inserted at windowed location, this insert", True)
      EchoString(ActEdt, "DS> (scale " & UseScl.ToString("N4") & ") may not appear visible since it overlays exactly.", True)

    End Using

  End Sub

  ''' <summary>
  ''' Clips a chosen image to the outline of a second chosen entity by turning the entity's points
  ''' into a polygonal clip boundary in the image's pixel space.
  ''' </summary>
  Public Sub BoundClip()

    If Not HasImages(ActEdt) Then
      EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      Exit Sub
    End If

    SetCommandHelp(ActEdt, "")

    Dim PmtEntOpt As New PromptEntityOptions(vbLf & "DS> Select Image:")
    PmtEntOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
    PmtEntOpt.AddAllowedClass(GetType(RasterImage), True)
    Dim ImgPmt As PromptEntityResult = ActEdt.GetEntity(PmtEntOpt)
    If ImgPmt.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    PmtEntOpt = New PromptEntityOptions(vbLf & "DS> Select Boundary:")
    PmtEntOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
    Dim BndPmt As PromptEntityResult = ActEdt.GetEntity(PmtEntOpt)
    If BndPmt.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurImg As RasterImage = ImgPmt.ObjectId.GetObject(OpenMode.ForWrite)
      ' The boundary entity's vertices come from the Points helper; the entity is not type-checked
      ' at the prompt.
      Dim BndPts As List(Of Point3d) = Points(BndPmt.ObjectId.GetObject(OpenMode.ForRead), -1)
      Dim m2d As New Point2dCollection

      'Gets a World to Pixel Transform
      Dim w2pMatrix As Matrix3d = CurImg.PixelToModelTransform.Inverse

      ' SetClipBoundary takes pixel coordinates, so each model-space vertex goes through the
      ' inverse of PixelToModelTransform; Convert2d on a default Plane keeps X and Y.
      For Each pt As Point3d In BndPts
        'Converts world points to pixel points by (WCS with Z = 0) *(World to Pixel Transform)
        m2d.Add(pt.TransformBy(w2pMatrix).Convert2d(New Plane))
      Next

      ' The boundary is set before IsClipped is switched on, so clipping starts with the new
      ' polygon already in place.
      CurImg.SetClipBoundary(ClipBoundaryType.Poly, m2d)
      CurImg.IsClipped = True
      CurTrn.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Draws the clip boundary of a chosen image as a closed polyline in model space, mapping the
  ''' stored pixel-space vertices back to drawing coordinates.
  ''' </summary>
  Public Sub BoundGen()

    If Not HasImages(ActEdt) Then
      EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      Exit Sub
    End If

    SetCommandHelp(ActEdt, "")

    Dim PmtEntOpt As New PromptEntityOptions(vbLf & "DS> Select Image:")
    PmtEntOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
    PmtEntOpt.AddAllowedClass(GetType(RasterImage), True)
    Dim ImgPmt As PromptEntityResult = ActEdt.GetEntity(PmtEntOpt)
    If ImgPmt.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim ModBtr As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
      Dim CurImg As RasterImage = ImgPmt.ObjectId.GetObject(OpenMode.ForWrite)

      If CurImg.IsClipped Then
        ' GetClipBoundary returns pixel-space 2D points; they are lifted to 3D so they can take
        ' the pixel-to-model matrix.
        Dim ClpBnd As List(Of Point3d) = SupGenPoint2d.To3D(SupGenPntCollection.ToList(CurImg.GetClipBoundary))
        Dim Pix2Wrd As Matrix3d = CurImg.PixelToModelTransform
        Dim CurPly As New Polyline(ClpBnd.Count)
        CurPly.SetDatabaseDefaults(ActDbs)
        ' Vertices keep their boundary order; bulge 0 and zero widths give straight, plain
        ' segments.
        For IdxPnt As Integer = 0 To ClpBnd.Count - 1
          Dim WrdPnt As Point3d = ClpBnd(IdxPnt).TransformBy(Pix2Wrd)
          CurPly.AddVertexAt(IdxPnt, SupGenPoint3d.To2D(WrdPnt), 0, 0, 0)
        Next
        ' Closed joins the last vertex back to the first; a stored clip polygon has no repeated
        ' closing point to draw.
        CurPly.Closed = True
        ModBtr.AppendEntity(CurPly)
        CurTrn.AddNewlyCreatedDBObject(CurPly, True)
      Else
        ' An unclipped image only raises a message box; the transaction still commits, with
        ' nothing added.
        MsgBox("Selected image reference is not clipped.", MsgBoxStyle.Information)
      End If

      CurTrn.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Erases the pixel areas of one image that lie inside the outlines of the selected objects and
  ''' saves the edited image through ImgEditorObj.
  ''' </summary>
  Public Sub ClearAreas()

    SetCommandHelp(ActEdt, "")

    'Select the image
    Dim RasIds As ObjectId = GetOrSelectImage()
    If Not RasIds.IsValid Then
      Exit Sub
    End If

    'Select objects with which to bind
    ActEdt.WriteMessage(vbLf & "DS> Select Objects ...")
    Dim FilLst As New List(Of TypedValue)
    FilLst.Add(New TypedValue(DxfCode.Start, "*"))

    Dim SelFil As New SelectionFilter(FilLst.ToArray)
    Dim SelSet As PromptSelectionResult = ActEdt.GetSelection(SelFil)
    If SelSet.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Using TmpDtm As New ImgEditorObj(RasIds)
        ' No area is erased or saved unless ImgEditorObj reports itself valid for the chosen
        ' image.
        If TmpDtm.IsValid Then

          'Begin collecting areas
          For Each RndOid As ObjectId In SelSet.Value.GetObjectIds
            Dim BndPts As List(Of Point3d) = Points(RndOid.GetObject(OpenMode.ForRead), -1)
            ' Objects that give two points or fewer cannot enclose an area and are skipped.
            If BndPts.Count > 2 Then TmpDtm.EraseArea(BndPts)
          Next

          'Save the data
          TmpDtm.Save()

        End If
      End Using

      'Commit the changes
      CurTrn.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Copies the bitmap of the chosen image's raster definition to the clipboard and reports whether
  ''' the clipboard now holds an image.
  ''' </summary>
  Public Sub ClipCopy()

    SetCommandHelp(ActEdt, "")

    Dim RasIds As ObjectId = GetOrSelectImage()
    If RasIds.IsValid Then

      Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
        Dim RasRst As RasterImage = RasIds.GetObject(OpenMode.ForRead)
        Dim RasDef As RasterImageDef = RasRst.ImageDefId.GetObject(OpenMode.ForRead)

        Dim RasBmp As Bitmap = RasDef.GetBitmap()
        ' The clipboard is cleared before the copy, so the ContainsImage check that follows
        ' reflects this copy alone.
        Clipboard.Clear()
        Clipboard.SetImage(RasBmp)

        If Clipboard.ContainsImage Then
          EchoString(ActEdt, "DS> Selected Image Copied to Clipboard", True)
        Else
          EchoString(ActEdt, "DS> Error Copying Image to Clipboard !!!", True)
        End If

        CurTrn.Commit()
      End Using

    End If

  End Sub

  ''' <summary>
  ''' Saves the clipboard image to a file chosen by the user, then inserts that file as a new image
  ''' at a picked lower-left point, scaled by DIMSCALE.
  ''' </summary>
  Public Sub ClipPaste()

    SetCommandHelp(ActEdt, "")

    'Check for image
    If Not Clipboard.ContainsImage Then
      EchoString(ActEdt, "DS> Clipboard Does Not Appear to Contain an Image !!!", True)
      Exit Sub
    End If

    'Get the output format and name
    Using SfdImg As New SaveFileDialog
      With SfdImg
        ' The image format comes from the chosen file's extension through FormatByExt, not from
        ' the filter index.
        .Filter = "All Supported Formats|*.bmp;*.gif;*.jpg;*.png;*.tif|Windows Bitmap (*.bmp)|*.bmp|CompuServe Gif (*.gif)|*.gif|Joint Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|Tagged Image File (*.tif)|*.tif"
        .Title = "Save Image File"
        If .ShowDialog <> DialogResult.OK Then
          Exit Sub
        End If
      End With

      'Get the insertion point information
      Dim PmtPtOpt As New PromptPointOptions(vbCrLf & "DS> Insertion Point (Lower Left):")
      Dim IniPnt As PromptPointResult = ActEdt.GetPoint(PmtPtOpt)
      If IniPnt.Status <> PromptStatus.OK Then Exit Sub

      Dim ImgPth As String = SfdImg.FileName

      'Get the scalar
      Dim DimScl As Double = CDbl(Bricscad.ApplicationServices.Application.GetSystemVariable("DIMSCALE"))

      ' The bitmap is written to disk before the transaction, because ImageLoad works from the
      ' file path.
      Using ImgNew As Bitmap = Clipboard.GetImage
        ImgNew.Save(SfdImg.FileName, FormatByExt(Path.GetExtension(ImgPth)))

        Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction

          Dim ModBtr As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
          Dim InpRdf As RasterImageDef = ImageLoad(ActDbs, ImgPth)
          ' DIMSCALE is passed to AddImage as the scale argument.
          AddImage(ModBtr, InpRdf, IniPnt.Value, DimScl)

          CurTrn.Commit()
        End Using

        EchoString(ActEdt, "DS> Image placed at default value, adjust as needed.", True)

      End Using
    End Using
  End Sub

  ''' <summary>
  ''' Replaces the chosen raster definition's bitmap with the clipboard image; every image that uses
  ''' that definition shows the new picture.
  ''' </summary>
  Public Sub ClipUpdate()

    SetCommandHelp(ActEdt, "")

    'Check for image
    If Not Clipboard.ContainsImage Then
      EchoString(ActEdt, "DS> Clipboard Does Not Appear to Contain an Image !!!", True)
      Exit Sub
    End If

    'Select the image
    Dim RasIds As ObjectId = GetOrSelectImage()
    If RasIds.IsValid Then
      Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
        Dim RasRst As RasterImage = RasIds.GetObject(OpenMode.ForRead)
        Dim RasDef As RasterImageDef = RasRst.ImageDefId.GetObject(OpenMode.ForRead)
        Dim ImgOld As Bitmap = Clipboard.GetImage
        Call RasDef.SetBitmap(ImgOld)
        CurTrn.Commit()
      End Using
      EchoString(ActEdt, "DS> Existing Raster Definition Updated.", True)
    End If

  End Sub

  ''' <summary>
  ''' Merges selected image tiles that form a grid into fewer, larger images. The merge first joins
  ''' neighbours along each row, then joins the resulting strips down each column, and then erases
  ''' the absorbed tiles.
  ''' </summary>
  Public Sub Consolidate()

    'Declarations
    SetCommandHelp(ActEdt, "")
    ActEdt.WriteMessage(vbLf & "DS> Select Image Tiles ...")

    'Filter to just images
    Dim Fillst As New List(Of TypedValue)
    Fillst.Add(New TypedValue(DxfCode.Start, "IMAGE"))

    'Select the entire drawing
    Dim Selfil As New SelectionFilter(Fillst.ToArray)
    Dim SeqPmt As PromptSelectionResult = ActEdt.GetSelection(Selfil)
    If SeqPmt.Status <> PromptStatus.OK Then Exit Sub

    'Get a fuzz value for image tile comparisons
    Dim FuzPmt As New PromptDoubleOptions(vbCrLf & "DS> Fuzz Value:")
    ' The fuzz default is read from the registry; the user's answer must be positive and is stored
    ' back as the next default.
    FuzPmt.DefaultValue = CDbl(RegGetValue("ZalvaVio", "AppGenSet", "FuzVal", 0.0001))
    Dim FuzVal As PromptDoubleResult = ActEdt.GetDouble(FuzPmt)
    If Not FuzVal.Status = PromptStatus.OK Then Exit Sub
    If FuzVal.Value <= 0 Then Exit Sub
    RegPutValue("ZalvaVio", "AppGenSet", "FuzVal", FuzVal.Value)
    Dim ItmCnt As Integer = 0

    Dim IdxImg As New ImgIndType
    Dim ImgFnm As New List(Of String)
    Dim ImgIdx As New List(Of ImgIndType)
    Dim RasImg As New List(Of RasterImage)

    'Start a transaction
    EchoString(ActEdt, "DS> Consolidating Images ...", False)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction

      'Build a table of source file names and drawing composition
      Dim NotSup As Boolean = False
      For Each RstOid As ObjectId In SeqPmt.Value.GetObjectIds
        Dim CurRst As RasterImage = RstOid.GetObject(OpenMode.ForRead)
        Dim CurRdf As RasterImageDef = CurRst.ImageDefId.GetObject(OpenMode.ForRead)
        'Only create indexes for images fully supported by the application
        If CurRst.Rotation = 0 Then
          Dim CurExt As String = Path.GetExtension(CurRdf.ActiveFileName).ToUpper.Replace(".", "")
          If ImageExtensions.Contains(CurExt) Then
            IdxImg.ArrInd = ItmCnt
            IdxImg.FilNam = CurRdf.ActiveFileName
            IdxImg.InsPnt = Corners(CurRst)(0)
            IdxImg.RefHgt = CurRst.Height
            IdxImg.RefWid = CurRst.Width
            IdxImg.RefOid = CurRst.ObjectId

            ' The definition is unloaded so its file can be overwritten during merging; every
            ' branch below reloads the definitions it still needs.
            CurRdf.UpgradeOpen()
            CurRdf.Unload(False)

            ImgIdx.Add(IdxImg)
            RasImg.Add(CurRst)
            ItmCnt += 1
          Else
            NotSup = True
          End If
        Else
          NotSup = True
        End If
      Next

      'No error occurred
      If Not NotSup Then

        ' At least two records are needed, because the pass starts by comparing indexes 0 and 1.
        If ImgIdx.Count > 1 Then

          'Consolidate horizontally
          ItmCnt = 0
          ' Sorted top row first and then left to right (see CompImgInd), so tiles of one row sit
          ' next to each other in the list.
          ImgIdx.Sort(AddressOf CompImgInd)
          Dim RasArr As RasterImage() = RasImg.ToArray
          Dim RefInc, ItmOne, ItmDel, ItmTwo As Integer
          Dim BakLst As New List(Of ObjectId)
          Dim MrgFnd As Boolean = False
          Dim MrgOne As Integer = 0
          Dim MrgTwo As Integer = 1
          ProgressInit(ActEdt, "Horizontal: ", 100)
          ' MrgOne is the anchor and MrgTwo walks forward. While each next tile matches the
          ' anchor's height and Y, it is merged into the anchor. Example: three 10-unit-wide tiles
          ' at Y 100 and X 0, 10, 20 end as one 30-unit tile, with the other two queued in BakLst.
          While Not MrgFnd

            'The images
            Dim ImgLft As Boolean = False
            Dim ImgOne As ImgIndType = ImgIdx(MrgOne)
            Dim ImgTwo As ImgIndType = ImgIdx(MrgTwo)

            'If height and vertical are the same consolidate the images
            If FuzzEqual(ImgOne.RefHgt, ImgTwo.RefHgt, FuzVal.Value) Then
              If FuzzEqual(ImgOne.InsPnt.Y, ImgTwo.InsPnt.Y, FuzVal.Value) Then

                'Do the horizontal merge
                Using BmpOne As Bitmap = LoadByStream(ImgOne.FilNam)
                  Using BmpTwo As Bitmap = LoadByStream(ImgTwo.FilNam)
                    ' Besides matching drawing size and row, the two bitmaps must have the same
                    ' pixel height; otherwise no merge happens and the anchor moves on.
                    If BmpOne.Height.Equals(BmpTwo.Height) Then
                      Using BmpThr As New Bitmap(BmpOne.Width + BmpTwo.Width, BmpOne.Height)
                        Using Grafix As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(BmpThr)
                          Grafix.DrawImage(BmpOne, New Point(0, 0))
                          Grafix.DrawImage(BmpTwo, New Point(BmpOne.Width, 0))
                        End Using
                        ' The combined bitmap replaces the anchor's file, with the second tile
                        ' drawn at x equal to the first tile's pixel width.
                        SaveByStream(BmpThr, ImgOne.FilNam)
                      End Using

                      'Make the updates for instance
                      ImgOne.RefWid += ImgTwo.RefWid
                      ImgIdx(MrgOne) = ImgOne
                      BakLst.Add(ImgTwo.RefOid)
                      ImgLft = True
                    End If
                  End Using
                End Using
              End If
            End If

            'Adding logic
            If ImgLft Then
              MrgTwo += 1
            Else
              ' With no merge, the current tile becomes the new anchor; the loop ends once MrgTwo
              ' reaches the list count.
              MrgOne = MrgTwo
              MrgTwo = MrgOne + 1
            End If
            If MrgTwo = ImgIdx.Count Then MrgFnd = True
            ' Progress is the larger index as a percentage of the count; the bar is bumped once
            ' each time that percentage rises.
            ItmDel = CInt(Math.Max(MrgOne, MrgTwo) / ImgIdx.Count * 100)
            If ItmDel > ItmCnt Then
              ProgressBump(ActEdt)
              ItmCnt = ItmDel
            End If
          End While
          ProgressStop(ActEdt)
          DoEvents()

          ' Records of absorbed tiles are removed, matched by RefOid, so the vertical pass sees
          ' only the row strips.
          For Each ToBak As ObjectId In BakLst
            For Each ImgInd As ImgIndType In ImgIdx
              If ImgInd.RefOid.Equals(ToBak) Then
                ImgIdx.Remove(ImgInd)
                Exit For
              End If
            Next
          Next

          If ImgIdx.Count > 1 Then

            'Consolidate vertically
            ItmOne = 0
            ItmCnt = 0
            ImgIdx.Sort(AddressOf CompImgInd)
            MrgFnd = False
            MrgOne = 0
            MrgTwo = 1
            ProgressInit(ActEdt, "Vertical: ", 100)
            While Not MrgFnd

              'The images
              Dim ImgLft As Boolean = False
              Dim ImgOne As ImgIndType = ImgIdx(MrgOne)
              Dim ImgTwo As ImgIndType = ImgIdx(MrgTwo)

              ' Same walk as above, with width and X as the match keys, so strips of equal width
              ' in one column stack together.
              If FuzzEqual(ImgOne.RefWid, ImgTwo.RefWid, FuzVal.Value) Then
                If FuzzEqual(ImgOne.InsPnt.X, ImgTwo.InsPnt.X, FuzVal.Value) Then

                  'Do the vertical merge
                  Using BmpOne As Bitmap = LoadByStream(ImgOne.FilNam)
                    Using BmpTwo As Bitmap = LoadByStream(ImgTwo.FilNam)
                      If BmpOne.Width = BmpTwo.Width Then
                        Using BmpThr As New Bitmap(BmpOne.Width, BmpOne.Height + BmpTwo.Height)
                          Using Grafix As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(BmpThr)
                            Grafix.DrawImage(BmpOne, New Point(0, 0))
                            Grafix.DrawImage(BmpTwo, New Point(0, BmpOne.Height))
                          End Using
                          SaveByStream(BmpThr, ImgOne.FilNam)
                        End Using

                        'Make the updates for instance
                        ImgOne.RefHgt += ImgTwo.RefHgt
                        ' The lower strip is added below, so corner 0 drops by its height.
                        ' Example: an anchor at Y 100 absorbing a strip 40 high moves to Y 60,
                        ' with a height 40 greater.
                        ImgOne.InsPnt = New Point3d(ImgOne.InsPnt.X, ImgOne.InsPnt.Y - ImgTwo.RefHgt, 0)
                        ImgIdx(MrgOne) = ImgOne
                        BakLst.Add(ImgTwo.RefOid)
                        ImgLft = True

                      End If
                    End Using
                  End Using
                End If
              End If

              'Adding logic
              If ImgLft Then
                MrgTwo += 1
              Else
                MrgOne = MrgTwo
                MrgTwo = MrgOne + 1
              End If
              If MrgTwo = ImgIdx.Count Then MrgFnd = True
              ItmDel = CInt(Math.Max(MrgOne, MrgTwo) / ImgIdx.Count * 100)
              If ItmDel > ItmCnt Then
                ProgressBump(ActEdt)
                ItmCnt = ItmDel
              End If
            End While
            ProgressStop(ActEdt)
            DoEvents()
          End If

          'Remove any references not used
          For Each RstRef As RasterImage In RasImg
            Dim CurRdf As RasterImageDef = RstRef.ImageDefId.GetObject(OpenMode.ForWrite)
            RstRef.UpgradeOpen()

            'No update necessary
            If Not BakLst.Contains(RstRef.ObjectId) Then

              'This image contained in model
              For Each RefImg As ImgIndType In ImgIdx
                If RefImg.RefOid.Equals(RstRef.ObjectId) Then

                  'Reset the vectors
                  Dim UseWid As New Vector3d(RefImg.RefWid, 0, 0)
                  ' The Orientation is rebuilt from the record's corner and its accumulated width
                  ' and height, so the reloaded larger bitmap fills the larger frame.
                  Dim UseHgt As New Vector3d(0, RefImg.RefHgt, 0)
                  CurRdf.Load()
                  RstRef.Orientation = New CoordinateSystem3d(RefImg.InsPnt, UseWid, UseHgt)
                  Exit For

                End If
              Next

              'This one was removed
            Else
              ' Once an absorbed image is erased, a definition with no references left loses its
              ' file on disk and is erased too.
              RstRef.Erase()
              If ReferenceCount(CurRdf) = 0 Then
                File.Delete(CurRdf.ActiveFileName)
                CurRdf.Erase()
              End If
            End If
          Next
        Else
          ' With a single supported image nothing is merged; its definition is only reloaded.
          For Each RstRef As RasterImage In RasImg
            Call CType(RstRef.ImageDefId.GetObject(OpenMode.ForWrite), RasterImageDef).Load()
          Next
        End If

        'Identify error
      Else
        ' Definitions unloaded before the failure was found are reloaded, so the drawing is left
        ' showing its images.
        For Each RstRef As RasterImage In RasImg
          Call CType(RstRef.ImageDefId.GetObject(OpenMode.ForWrite), RasterImageDef).Load()
        Next
        EchoString(ActEdt, "DS> Rotation or File Type Error Occurred !!!", True)
      End If

      CurTrn.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Orders tile records top row first and then left to right, treating coordinates within 0.5 as
  ''' equal. Example: (0,100) against (20,100.3) gives -1 because the Y values are within 0.5 and 0
  ''' &lt; 20; (0,50) against (0,100) gives 1.
  ''' </summary>
  Private Function CompImgInd(ByVal ImgOne As ImgIndType, ByVal ImgTwo As ImgIndType) As Integer
    If FuzzEqual(ImgOne.InsPnt.Y, ImgTwo.InsPnt.Y, 0.5) AndAlso FuzzEqual(ImgOne.InsPnt.X, ImgTwo.InsPnt.X, 0.5) Then
      Return 0
    ElseIf ImgOne.InsPnt.Y > ImgTwo.InsPnt.Y Then
      Return -1
    ElseIf FuzzEqual(ImgOne.InsPnt.Y, ImgTwo.InsPnt.Y, 0.5) AndAlso ImgOne.InsPnt.X < ImgTwo.InsPnt.X Then
      Return -1
    Else
      Return 1
    End If
  End Function

#If False Then ' 003's DrawObjects is built: this one is empty
  Public Sub DrawObjects()

  End Sub
#End If

  ''' <summary>
  ''' Saves a windowed region of the chosen image as a new file beside the original and inserts it
  ''' exactly over the window.
  ''' </summary>
  Public Sub Extract()

    'Select the image
    Dim RasIds As ObjectId = GetOrSelectImage()
    If Not RasIds.IsValid Then
      Exit Sub
    End If

    'Collect the area corners
    Dim PmtPtOpt As New PromptPointOptions(vbCrLf & "DS> First Corner): ")
    Dim CrnPt1 As PromptPointResult = ActEdt.GetPoint(PmtPtOpt)
    If CrnPt1.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    Dim PmtCnrOpt As New PromptCornerOptions(vbCrLf & "DS> Other Corner): ", CrnPt1.Value)
    Dim CrnPt2 As PromptPointResult = ActEdt.GetCorner(PmtCnrOpt)
    If CrnPt2.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    Dim CnrExt As New Extents3d(CrnPt1.Value, CrnPt1.Value)
    CnrExt.AddPoint(CrnPt1.Value)
    CnrExt.AddPoint(CrnPt2.Value)

    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim ModBtr As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
      Dim CurRst As RasterImage = RasIds.GetObject(OpenMode.ForRead)

      Dim RasDef As RasterImageDef = CurRst.ImageDefId.GetObject(OpenMode.ForRead)
      Dim BotPix As Point = PixelCoord(CurRst, New Point3d(CnrExt.MinPoint.X, CnrExt.MaxPoint.Y, 0))
      Dim TopPix As Point = PixelCoord(CurRst, New Point3d(CnrExt.MaxPoint.X, CnrExt.MinPoint.Y, 0))
      Dim OrgFil As String = RasDef.ActiveFileName
      ' Example: C:\img\map.png becomes C:\img\map <key>.png, where <key> comes from DateTimeKey.
      Dim NewFil As String = Path.GetDirectoryName(OrgFil) & "\" & Path.GetFileNameWithoutExtension(OrgFil)
      NewFil &= " " & DateTimeKey(Nothing) & Path.GetExtension(OrgFil)
      SaveRegion(CurRst, CnrExt, NewFil, True)
      Dim CutDef As RasterImageDef = ImageLoad(ActDbs, NewFil)
      ' The insert takes the window's lower-left point and its width and height, so it overlays
      ' the region it came from.
      AddImage(ModBtr, CutDef, LowerLeft(CnrExt), Width(CnrExt), Height(CnrExt))

      CurTrn.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Brings every entity crossing the selected images above them in the draw order, without moving
  ''' the images.
  ''' </summary>
  Public Sub FloatGeo()

    If Not HasImages(ActEdt) Then
      EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      Exit Sub
    End If

    SetCommandHelp(ActEdt, "")

    Dim Fillst As New List(Of TypedValue)
    Fillst.Add(New TypedValue(DxfCode.Start, "IMAGE"))

    EchoString(ActEdt, "DS> Select Images to Float Geometry ...", True)
    Dim Selfil As New SelectionFilter(Fillst.ToArray)
    Dim SelSet As PromptSelectionResult = ActEdt.GetSelection(Selfil)
    If SelSet.Status <> PromptStatus.OK Then Exit Sub

    Dim BakLst As New List(Of ObjectId)
    Dim EntLst As New List(Of ObjectId)(SelSet.Value.GetObjectIds)

    'Process the Selection Set
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction

      'Manage the Draw Order
      Dim ModBtr As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
      Dim DwgOrd As DrawOrderTable = CurTrn.GetObject(ModBtr.DrawOrderTableId, OpenMode.ForWrite)

      'Loop through selection text, select within
      For Each RasOid As ObjectId In EntLst
        ' Each image's corners form the crossing polygon used to pick the entities lying over it.
        Dim CurPnt As List(Of Point3d) = Corners(RasOid.GetObject(OpenMode.ForRead))

        'Window to work in list
        Dim CrsFil As SelectionFilter = New SelectionFilter(New TypedValue() {New TypedValue(DxfCode.Start, "*")})

        ' The image itself falls inside its own polygon, so it is filtered out below and stays
        ' under the gathered entities.
        Dim CurPly As PromptSelectionResult = ActEdt.SelectCrossingPolygon(SupGenPntCollection.ToCollection(CurPnt), CrsFil)
        If CurPly.Status = PromptStatus.OK Then
          For Each BakOid As ObjectId In CurPly.Value.GetObjectIds
            If Not BakOid.Equals(RasOid) Then
              SupGenObjectId.CheckAdd(BakLst, BakOid)
            End If
          Next
        End If

      Next

      ' All gathered entities are raised in one call; when none are gathered the draw order is
      ' left alone.
      If BakLst.Count > 0 Then
        DwgOrd.MoveToTop(SupGenObjectId.ToCollection(BakLst))
      End If

      CurTrn.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Places a centred multiline text label on each selected image, listing its name, folder, file
  ''' name and pixel size.
  ''' </summary>
  Public Sub InfoLabel()

    If Not HasImages(ActEdt) Then
      EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      Exit Sub
    End If

    SetCommandHelp(ActEdt, "")

    Dim Fillst As New List(Of TypedValue)
    Fillst.Add(New TypedValue(DxfCode.Start, "IMAGE"))

    ActEdt.WriteMessage(vbLf & "DS> Select Images to Process ...")
    Dim Selfil As New SelectionFilter(Fillst.ToArray)
    Dim SelSet As PromptSelectionResult = ActEdt.GetSelection(Selfil)
    If SelSet.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    'Process the Selection Set
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim ModBtr As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)

      For Each ObjId As ObjectId In SelSet.Value.GetObjectIds
        Dim CurRst As RasterImage = ObjId.GetObject(OpenMode.ForRead)
        Dim CurRdf As RasterImageDef = CurRst.ImageDefId.GetObject(OpenMode.ForWrite)
        ' \P starts a new MText paragraph, and backslashes in the folder path are doubled so MText
        ' does not read them as format codes.
        Dim LabStr As String = CurRst.Name & "\P" & Path.GetDirectoryName(CurRdf.ActiveFileName).Replace("\", "\\")
        LabStr &= "\P" & Path.GetFileName(CurRdf.ActiveFileName) & "\P" & CStr(CurRst.ImageWidth) & _
          "x" & CStr(CurRst.ImageHeight)
        Dim CurMtx As New MText
        CurMtx.SetDatabaseDefaults()
        CurMtx.Attachment = AttachmentPoint.MiddleCenter
        ' MiddleCenter attachment at the centroid of the four corners centres the label on the
        ' image.
        CurMtx.Location = Centroid(Corners(CurRst), SupGenPoint3d.CentroidMethod.Standard)
        CurMtx.Contents = LabStr
        ModBtr.AppendEntity(CurMtx)
        CurTrn.AddNewlyCreatedDBObject(CurMtx, True)
      Next

      CurTrn.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Builds a table of the selected images' name, folder, file, pixel size and colour depth, sorts
  ''' it by name and hands it to PromptOutput.
  ''' </summary>
  Public Sub InfoList()

    SetCommandHelp(ActEdt, "")

    Dim Fillst As New List(Of TypedValue)
    Fillst.Add(New TypedValue(DxfCode.Start, "IMAGE"))

    ActEdt.WriteMessage(vbLf & "DS> Select Images to Process ...")
    Dim Selfil As New SelectionFilter(Fillst.ToArray)
    Dim SelSet As PromptSelectionResult = ActEdt.GetSelection(Selfil)
    If SelSet.Status <> PromptStatus.OK Then Exit Sub

    ' The grid exists only in memory as a row and column store for SupGenDataGrid; adding rows is
    ' off so no empty new-row line is kept.
    Using ImgTbl As New DataGridView
      ImgTbl.AllowUserToAddRows = False
      ImgTbl.RowHeadersVisible = False
      ImgTbl.Columns.Add("C0", "Name")
      ImgTbl.Columns.Add("C1", "Path")
      ImgTbl.Columns.Add("C2", "File")
      ImgTbl.Columns.Add("C3", "Width")
      ImgTbl.Columns.Add("C4", "Height")
      ImgTbl.Columns.Add("C5", "Color")

      Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
        Dim ModBtr As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)

        For Each ObjId As ObjectId In SelSet.Value.GetObjectIds
          Dim CurRst As RasterImage = ObjId.GetObject(OpenMode.ForRead)
          Dim CurRdf As RasterImageDef = CurRst.ImageDefId.GetObject(OpenMode.ForWrite)

          Dim CurIdx As Integer = ImgTbl.Rows.Add()
          ImgTbl(0, CurIdx).Value = CurRst.Name
          ImgTbl(1, CurIdx).Value = Path.GetDirectoryName(CurRdf.ActiveFileName)
          ImgTbl(2, CurIdx).Value = Path.GetFileName(CurRdf.ActiveFileName)
          ' Width and height here come from the definition's Size, in pixels, not from the
          ' reference's drawing size.
          ImgTbl(3, CurIdx).Value = CurRdf.Size.X
          ImgTbl(4, CurIdx).Value = CurRdf.Size.Y
          ImgTbl(5, CurIdx).Value = CStr(CurRdf.ColorDepth) & "bpp"
        Next

        CurTrn.Commit()
      End Using

      ' Column 0 (name) in "A" order, before the output call.
      SupGenDataGrid.Sort(ImgTbl, 0, "A")
      SupGenDataGrid.PromptOutput(ImgTbl)
    End Using

  End Sub

  ''' <summary>
  ''' Opens the chosen image's file in the editor registered for its extension, if one is found.
  ''' </summary>
  Public Sub LaunchEditor()

    If Not HasImages(ActEdt) Then
      EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      Exit Sub
    End If

    Dim SupMsgPmt As New PromptEntityOptions(vbCrLf & "DS> Select Image Object:")
    SupMsgPmt.SetRejectMessage(vbCrLf & "Select only IMAGE objects !!!")
    SupMsgPmt.AddAllowedClass(GetType(RasterImage), True)
    Dim SupMsgVal As PromptEntityResult = ActEdt.GetEntity(SupMsgPmt)
    If Not SupMsgVal.Status = PromptStatus.OK Then Exit Sub

    Using ImgTrn As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
      Dim TopObj As RasterImage = ImgTrn.GetObject(SupMsgVal.ObjectId, OpenMode.ForRead)
      ' The definition is opened even when erased (openErased True), so its file name can still be
      ' read.
      Dim RefFil As String = CType(ImgTrn.GetObject(TopObj.ImageDefId, OpenMode.ForRead, True), RasterImageDef).ActiveFileName
      ' A missing file ends the command with no message.
      If File.Exists(RefFil) Then
        Dim Extns As String = Path.GetExtension(RefFil).Replace(".", "")
        Dim Appnam As String = ApplicationForExtension(Extns)
        If IsValid(Appnam) Then
          Using SupPrc As New Process
            With SupPrc
              ' The file path is quoted so paths with spaces reach the editor as one argument.
              .StartInfo.Arguments = InQuotes(RefFil, """")
              .StartInfo.FileName = Appnam
              .Start()
            End With
          End Using
        Else
          EchoString(ActEdt, "DS> No Editor Application Defined For [" & Extns.ToUpper & "] Extension !!!", True)
        End If
      End If
    End Using

  End Sub

  ''' <summary>
  ''' Writes a PDF with one page per selected image, each image scaled to fill its page while
  ''' keeping its aspect ratio.
  ''' </summary>
  Public Sub PdfExport()

    SetCommandHelp(ActEdt, "")

    ActEdt.WriteMessage(vbLf & "DS> Select Image Tiles ...")
    Dim Fillst As New List(Of TypedValue)
    Fillst.Add(New TypedValue(DxfCode.Start, "IMAGE"))

    Dim Selfil As New SelectionFilter(Fillst.ToArray)
    Dim SelRes As PromptSelectionResult = ActEdt.GetSelection(Selfil)

    If SelRes.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    Using SfdPdf As New SaveFileDialog
      With SfdPdf
        .Filter = _
            "Portable Document Files (*.pdf)|*.pdf"
        .Title = "Specify Document File"
        If .ShowDialog <> DialogResult.OK Then
          Exit Sub
        End If
      End With

      Dim PdfDoc As New PDFDocument()
      PdfDoc.SerialNumber = My.Resources.PdfNetSer

      Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
        For Each ObjId As ObjectId In SelRes.Value.GetObjectIds
          Dim CurRdf As RasterImageDef = CType(CType(ObjId.GetObject(OpenMode.ForRead),
              RasterImage).ImageDefId.GetObject(OpenMode.ForRead), RasterImageDef)
          Dim NewPag As PDFPage = PdfDoc.AddPage
          Dim CurImg As New Shapes.PDFImage(CurRdf.ActiveFileName)
          ' The image is drawn from origin 0,0 to full page width and height, and KeepAspectRatio
          ' fits it inside that box.
          NewPag.Canvas.DrawImage(CurImg, 0, 0, NewPag.Width, NewPag.Height, 0, _
              Shapes.PDFKeepAspectRatio.KeepAspectRatio)
        Next
        CurTrn.Commit()
      End Using

      ' The document is saved after the transaction, since only file names were read from the
      ' drawing.
      PdfDoc.Save(SfdPdf.FileName)
    End Using

  End Sub

  ''' <summary>
  ''' Builds a PDF either from several chosen image files or from the frames of one multipage TIFF,
  ''' then opens the result.
  ''' </summary>
  Public Sub PdfTools()

    SetCommandHelp(ActEdt, "")

    ShowTextScreen(ActEdt)
    EchoString(ActEdt, "1. Image Files to Pdf File", True)
    EchoString(ActEdt, "2. Multi Page Tiff to Pdf File", True)

    Dim IntPo1 As New PromptIntegerOptions(vbCrLf & "DS> Option Number:")
    Dim OptNum As PromptIntegerResult = ActEdt.GetInteger(IntPo1)
    If OptNum.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    ' Option numbers other than 1 and 2 fall through the Select and do nothing.
    Select Case OptNum.Value
      Case 1
        Using OdlImg As New OpenFileDialog
          With OdlImg
            .Filter = ImageFilters()
            .Multiselect = True
            .Title = "Select Image Files"
            If .ShowDialog <> DialogResult.OK Then
              Exit Sub
            End If
          End With
          Using SfdPdf As New SaveFileDialog
            With SfdPdf
              .Filter = "Portable Document Files (*.pdf)|*.pdf"
              .Title = "Specify Document File"
              If Not .ShowDialog = DialogResult.OK Then
                Exit Sub
              End If
            End With

            Dim StrTim As Date = Now()
            EchoString(ActEdt, "DS> Building PDF File ... ", False)
            DoEvents()

            Dim PdfDoc As New PDFDocument()
            PdfDoc.SerialNumber = My.Resources.PdfNetSer

            ' One page per chosen file, in the order the dialog returns them.
            For Each ImgNam As String In OdlImg.FileNames
              Dim NewPag As PDFPage = PdfDoc.AddPage
              NewPag.Canvas.DrawImage(ImgNam, 0, 0, NewPag.Width, NewPag.Height, 0, _
                  Shapes.PDFKeepAspectRatio.KeepAspectRatio)
            Next

            PdfDoc.Save(SfdPdf.FileName)
            EchoString(ActEdt, "DS> Building PDF File ... " & Now().Subtract(StrTim).TotalSeconds.ToString("0.0000 Seconds"), True)
            DoEvents()

            ' Process.Start on the PDF path opens it with the application associated with .pdf
            ' files.
            Process.Start(SfdPdf.FileName)
          End Using
        End Using

      Case 2
        Using OdlTif As New OpenFileDialog
          With OdlTif
            .Filter = "MultiPage TIF Images (*.tif)|*.tif"
            .Title = "Select Image File"
            If .ShowDialog <> DialogResult.OK Then
              Exit Sub
            End If
          End With
          Using SfdPdf As New SaveFileDialog
            With SfdPdf
              .Filter = "Portable Document Files (*.pdf)|*.pdf"
              .Title = "Specify Document File"
              .FileName = Path.ChangeExtension(OdlTif.FileName, ".pdf")
              If Not .ShowDialog = DialogResult.OK Then
                Exit Sub
              End If
            End With

            Dim StrTim As Date = Now()
            EchoString(ActEdt, "DS> Building PDF File ... ", False)
            DoEvents()

            Dim TifImg As New Bitmap(OdlTif.FileName)
            ' Frames are counted along the image's first frame dimension; for a multipage TIFF
            ' these are its pages.
            Dim TifDim As New System.Drawing.Imaging.FrameDimension(TifImg.FrameDimensionsList(0))
            Dim CntPag As Integer = TifImg.GetFrameCount(TifDim)
            Dim PdfDoc As New PDFDocument()
            PdfDoc.SerialNumber = My.Resources.PdfNetSer
            For I As Integer = 0 To CntPag - 1
              Dim NewPag As PDFPage = PdfDoc.AddPage
              ' The PDFImage is built from the bitmap and a frame index, so each loop pass takes a
              ' different page of the TIFF.
              Dim CurImg As New Shapes.PDFImage(TifImg, I)
              NewPag.Canvas.DrawImage(CurImg, 0, 0, NewPag.Width, NewPag.Height, 0, _
                  Shapes.PDFKeepAspectRatio.KeepAspectRatio)
            Next
            PdfDoc.Save(SfdPdf.FileName)
            ' The TIFF bitmap is disposed only after the document has been saved.
            TifImg.Dispose()
            EchoString(ActEdt, "DS> Building PDF File ... " & Now().Subtract(StrTim).TotalSeconds.ToString("0.0000 Seconds"), True)
            DoEvents()
            Process.Start(SfdPdf.FileName)
          End Using
        End Using
    End Select

  End Sub

  ''' <summary>
  ''' Applies one chosen colour, extents or edge process to every selected image. Each result is
  ''' saved under a new timestamped file name and the raster definition is repointed to it, so the
  ''' original files are not overwritten.
  ''' </summary>
  Public Sub Processor()

    SetCommandHelp(ActEdt, "")

    'Select all images in drawing
    Dim Fillst As New List(Of TypedValue)
    Fillst.Add(New TypedValue(DxfCode.Start, "IMAGE"))

    ActEdt.WriteMessage(vbLf & "DS> Select Images to Process ...")
    Dim Selfil As New SelectionFilter(Fillst.ToArray)
    Dim SelSet As PromptSelectionResult = ActEdt.GetSelection(Selfil)
    If SelSet.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    Dim ImgLst As New List(Of ObjectId)(SelSet.Value.GetObjectIds)

    'Present options
    Dim PmtKwdOpt As New PromptKeywordOptions(vbCrLf & "DS> Primary Option:")
    PmtKwdOpt.Keywords.Add("Color")
    PmtKwdOpt.Keywords.Add("Extents")
    PmtKwdOpt.Keywords.Add("Other")
    ' The last primary choice is kept in the registry and offered as the next default; the
    ' secondary choices below work the same way.
    PmtKwdOpt.Keywords.Default = CStr(RegGetValue("ZalvaVio", "RasMulPrc", "PriOpt", "Color"))

    Dim PmtRes As PromptResult = ActEdt.GetKeywords(PmtKwdOpt)
    ' A keyword answer may return Keyword rather than OK, so both statuses count as success.
    If PmtRes.Status <> PromptStatus.OK And PmtRes.Status <> PromptStatus.Keyword Then Exit Sub
    Dim ColOpt As String = ""
    Dim StrTim As Date = Now()
    EchoString(ActEdt, "DS> Applying Process ... ", False)
    DoEvents()
    RegPutValue("ZalvaVio", "RasMulPrc", "PriOpt", PmtRes.StringResult)

    Select Case PmtRes.StringResult
      Case "Color"
        Dim PmtKwd1 As New PromptKeywordOptions(vbCrLf & "DS> Color Option:")
        PmtKwd1.Keywords.Add("Grayscale")
        PmtKwd1.Keywords.Add("Mono")
        PmtKwd1.Keywords.Add("Negative")
        PmtKwd1.Keywords.Add("Sepia")
        PmtKwd1.Keywords.Add("Transparent")
        PmtKwd1.Keywords.Default = CStr(RegGetValue("ZalvaVio", "RasMulPrc", "ColOpt", "Grayscale"))
        Dim PmtVal1 As PromptResult = ActEdt.GetKeywords(PmtKwd1)
        ' Cancelling the secondary prompt leaves ColOpt empty, which skips all processing; the
        ' timing message still prints.
        If PmtVal1.Status <> PromptStatus.OK And PmtVal1.Status <> PromptStatus.Keyword Then Exit Select
        ColOpt = PmtVal1.StringResult
        RegPutValue("ZalvaVio", "RasMulPrc", "ColOpt", PmtVal1.StringResult)
      Case "Extents"
        Dim PmtKwd1 As New PromptKeywordOptions(vbCrLf & "DS> Extents Option:")
        PmtKwd1.Keywords.Add("Autocrop")
        PmtKwd1.Keywords.Add("Horizontal")
        PmtKwd1.Keywords.Add("Vertical")
        PmtKwd1.Keywords.Default = CStr(RegGetValue("ZalvaVio", "RasMulPrc", "ExtOpt", "Autocrop"))
        Dim PmtVal1 As PromptResult = ActEdt.GetKeywords(PmtKwd1)
        If PmtVal1.Status <> PromptStatus.OK And PmtVal1.Status <> PromptStatus.Keyword Then Exit Select
        RegPutValue("ZalvaVio", "RasMulPrc", "ExtOpt", PmtVal1.StringResult)
        ColOpt = PmtVal1.StringResult
      Case "Other"
        Dim PmtKwd1 As New PromptKeywordOptions(vbCrLf & "DS> Other Option:")
        PmtKwd1.Keywords.Add("Edges")
        PmtKwd1.Keywords.Default = CStr(RegGetValue("ZalvaVio", "RasMulPrc", "OthOpt", "Edges"))
        Dim PmtVal1 As PromptResult = ActEdt.GetKeywords(PmtKwd1)
        If PmtVal1.Status = PromptStatus.OK Or PmtVal1.Status = PromptStatus.Keyword Then
          RegPutValue("ZalvaVio", "RasMulPrc", "OthOpt", PmtVal1.StringResult)
          ColOpt = PmtVal1.StringResult
        End If
    End Select

    'Process the Selection Set
    If ColOpt <> "" Then
    ' ColOpt holds the secondary keyword, so the Select below dispatches on names such as
    ' "Autocrop" or "Sepia", not on the primary option.
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction

      'Get ready to process images by loading
      ProgressInit(ActEdt, "Processing:", ImgLst.Count)
      For Each ObjId As ObjectId In SelSet.Value.GetObjectIds
        Dim RasDef As RasterImageDef = CType(CType(ObjId.GetObject(OpenMode.ForRead), _
            RasterImage).ImageDefId.GetObject(OpenMode.ForWrite), RasterImageDef)
        ' The bitmap comes from the loaded definition; each process changes it in place.
        Dim NewBmp As Bitmap = RasDef.GetBitmap

        'Process the image
        Select Case ColOpt
          ' Horizontal and Vertical are mirror flips (FlipX and FlipY), not rotations; Mono uses a
          ' 0.5 threshold in BlackWhite.
          Case "Autocrop"
            AutoCrop(NewBmp)
          Case "Edges"
            EdgeDetect(NewBmp)
          Case "Grayscale"
            GrayScale(NewBmp)
          Case "Horizontal"
            NewBmp.RotateFlip(RotateFlipType.RotateNoneFlipX)
          Case "Mono"
            BlackWhite(NewBmp, 0.5)
          Case "Negative"
            Negative(NewBmp)
          Case "Sepia"
            SepiaTone(NewBmp)
          Case "Transparent"
            Transparent(NewBmp)
          Case "Vertical"
            NewBmp.RotateFlip(RotateFlipType.RotateNoneFlipY)
        End Select

        'Update the object information
        PostImageUpdate(RasDef.ObjectId, RasDef.ActiveFileName)
        ' Both the current file and the new file are recorded against the definition id, so the
        ' dictionary keeps every file the definition has used.
        Dim NewFil As String = NewImageName(RasDef.ActiveFileName)
        PostImageUpdate(RasDef.ObjectId, NewFil)

        'Save the bitmap and load
        SaveByStream(NewBmp, NewFil)
        ' The bitmap is saved first and the definition then points at the new file; the old file
        ' remains on disk.
        RasDef.SetBitmap(NewFil)
        NewBmp.Dispose()
        ProgressBump(ActEdt)
      Next
      ProgressStop(ActEdt)
      CurTrn.Commit()
    End Using
    End If
    EchoString(ActEdt, "DS> Applying Process ... " & Now.Subtract(StrTim).TotalSeconds.ToString("0.00 Seconds"), True)
    DoEvents()

  End Sub

  ''' <summary>
  ''' Erases the raster definitions the user picks, together with every image that uses them, and
  ''' also erases any image whose definition id is null. It then reports both counts.
  ''' </summary>
  Public Sub PurgeByDefs()

    'Declarations
    SetCommandHelp(ActEdt, "")
    Dim CntOrp As Integer
    Dim CntRef As Integer
    Dim RefDic As New Dictionary(Of String, String)

    'Start the transaction
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction

      'Check the image dictionary
      Dim ImgDic As ObjectId = RasterImageDef.GetImageDictionary(ActDbs)
      Dim InpDic As DBDictionary
      If ImgDic.IsValid Then
        InpDic = ImgDic.GetObject(OpenMode.ForRead)

        'Dic of RasterImageDefs in dictionary
        For Each CurDef As DictionaryEntry In InpDic
          Dim ImgDef As RasterImageDef = CurDef.Value.GetObject(OpenMode.ForRead)
          ' Keys are the dictionary entry names, shown with their file paths so the user can
          ' choose.
          RefDic.Add(CStr(CurDef.Key), ImgDef.ActiveFileName)
        Next

        'Check the block references for valid data - build a list
        Dim SrcRef As New List(Of ObjectId)
        If RefDic.Count > 0 Then
          ' SelectItem returns the chosen keys joined by the broken-bar character; each key is
          ' looked up in the image dictionary for its definition id.
          Dim SrcDef As String = SelectItem("Raster Definitions", RefDic, True)
          If IsValid(SrcDef) Then
            Dim SrcLst As New List(Of String)(SrcDef.Split("¦"c))
            Dim RdfOid As ObjectId
            For Each SrcKey As String In SrcLst
              RdfOid = CType(InpDic(SrcKey), ObjectId)
              SrcRef.Add(RdfOid)
            Next
          End If
        End If

        'Loop through entire drawing
        Dim ModBlk As ObjectId = ActDbs.BlockTableId
        Dim ModTbl As BlockTable = ModBlk.GetObject(OpenMode.ForWrite)
        ' Every block table record is scanned, not just model space, so images inside blocks and
        ' layouts are found too.
        For Each RecOid As ObjectId In ModTbl
          Dim BtrRec As BlockTableRecord = CurTrn.GetObject(RecOid, OpenMode.ForRead)
          For Each BtrOid As ObjectId In BtrRec
            Dim CurEnt As Entity = CurTrn.GetObject(BtrOid, OpenMode.ForRead)

            'If a raster image
            If TypeOf (CurEnt) Is RasterImage Then
              Dim CurTop As RasterImage = CType(CurEnt, RasterImage)
              Dim RefOid As ObjectId = CurTop.ImageDefId

              'Orphaned reference
              If RefOid.IsNull Then
                ' An image whose definition id is null is counted as an orphan and erased.
                CurTop.UpgradeOpen()
                CurTop.Erase()
                CntOrp += 1

                'No longer valid reference
              ElseIf SrcRef.Contains(CurTop.ImageDefId) Then
                ' An image using a chosen definition is erased before the definition itself, so no
                ' image is left referring to an erased definition.
                CurTop.UpgradeOpen()
                CurTop.Erase()
                CntRef += 1
              End If
            End If
          Next
        Next

        'Remove orphan definitions
        For Each RdfOid As ObjectId In SrcRef
          ' Only the chosen definitions are erased here; the others stay, even if unused.
          Dim CurRdf As RasterImageDef = RdfOid.GetObject(OpenMode.ForWrite)
          CurRdf.Erase()
        Next

        'Update user with data
        EchoString(ActEdt, "DS> Total of (" & CStr(CntRef) & ") Referenced, (" & CStr(CntOrp) & ") Orphaned Images Removed", True)
      Else

        'No images in drawing data
        EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      End If

      CurTrn.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Forces every raster definition in the active drawing to reread its file by unloading and then
  ''' loading it again.
  ''' </summary>
  Public Sub ReloadAll()

    Dim CurDwg As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
    Using CurTrn As Transaction = CurDwg.TransactionManager.StartTransaction
      ' The document is locked for the changes; leaving early when there is no image dictionary
      ' disposes both the lock and the uncommitted transaction.
      Using CurLck As DocumentLock = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.LockDocument
        Dim ImgDic As ObjectId = RasterImageDef.GetImageDictionary(CurDwg)
        If ImgDic.IsNull Then Exit Sub
        Dim InpDic As DBDictionary = ImgDic.GetObject(OpenMode.ForRead)
        For Each CurDef As DictionaryEntry In InpDic
          Dim RdfOid As ObjectId = CType(CurDef.Value, ObjectId)
          Dim ImgDef As RasterImageDef = RdfOid.GetObject(OpenMode.ForWrite)
          ' Unload(True) followed by Load makes the definition read its file again instead of
          ' keeping the image already in memory.
          ImgDef.Unload(True)
          ImgDef.Load()
        Next
      End Using
      CurTrn.Commit()
    End Using

  End Sub

  ''' <summary>
  ''' Scales and/or rotates each selected image about a control point: its insertion point or one of
  ''' its four corners.
  ''' </summary>
  Public Sub ScaleRotate()

    If Not HasImages(ActEdt) Then
      EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      Exit Sub
    End If

    SetCommandHelp(ActEdt, "")

    Dim Fillst As New List(Of TypedValue)
    Fillst.Add(New TypedValue(DxfCode.Start, "IMAGE"))

    ActEdt.WriteMessage(vbLf & "DS> Select Images to Process ...")
    Dim Selfil As New SelectionFilter(Fillst.ToArray)
    Dim SelSet As PromptSelectionResult = ActEdt.GetSelection(Selfil)
    If SelSet.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    Dim PmtKwdOpt As New PromptKeywordOptions(vbCrLf & "DS> Control Point:")
    PmtKwdOpt.Keywords.Add("Insertion")
    PmtKwdOpt.Keywords.Add("lowerLeft")
    PmtKwdOpt.Keywords.Add("lowerRight")
    PmtKwdOpt.Keywords.Add("Upperleft")
    ' The choice is compared in lower case below, so the mixed case of these keywords does not
    ' affect the matching.
    PmtKwdOpt.Keywords.Add("upperrighT")
    PmtKwdOpt.Keywords.Default = "Insertion"
    Dim KwdPmt As PromptResult = ActEdt.GetKeywords(PmtKwdOpt)
    If KwdPmt.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    Dim PmtDblOpt As New PromptDoubleOptions(vbCrLf & "DS> Scale Factor:")
    PmtDblOpt.AllowZero = False
    PmtDblOpt.AllowNegative = False
    PmtDblOpt.AllowNone = True
    PmtDblOpt.DefaultValue = 1.0
    Dim DblPmt As PromptDoubleResult = ActEdt.GetDouble(PmtDblOpt)
    If DblPmt.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    PmtDblOpt = New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
    PmtDblOpt.AllowNone = True
    PmtDblOpt.DefaultValue = 0.0
    Dim AngPmt As PromptDoubleResult = ActEdt.GetDouble(PmtDblOpt)
    If AngPmt.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    ' When the scale is 1 and the angle is 0 no transaction is opened and the user is told nothing
    ' changed.
    If Not DblPmt.Value.Equals(1.0) OrElse Not AngPmt.Value.Equals(0.0) Then

      'Process the Selection Set
      Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction

        'Process the scale and rotate
        For Each ObjId As ObjectId In SelSet.Value.GetObjectIds
          Dim CurRst As RasterImage = ObjId.GetObject(OpenMode.ForWrite)
          Dim RefPnt As Point3d
          RefPnt = CurRst.Position
          Dim RstCrn As List(Of Point3d) = Corners(CurRst)
          ' Corner indexes 0 to 3 are taken as lower-left, upper-left, upper-right and
          ' lower-right; "Insertion" keeps the Position set just above.
          Select Case KwdPmt.StringResult.ToLower
            Case "lowerleft"
              RefPnt = RstCrn(0)
            Case "upperleft"
              RefPnt = RstCrn(1)
            Case "upperright"
              RefPnt = RstCrn(2)
            Case "lowerright"
              RefPnt = RstCrn(3)
          End Select
          ' Scaling and rotation pivot on the same point, so applying them one after the other
          ' gives the same result in either order; a step with a neutral value is skipped.
          If Not DblPmt.Value.Equals(1.0) Then
            CurRst.TransformBy(Matrix3d.Scaling(DblPmt.Value, RefPnt))
          End If
          If Not AngPmt.Value.Equals(0.0) Then
            CurRst.TransformBy(Matrix3d.Rotation(ToRadians(AngPmt.Value), New Vector3d(0, 0, 1), RefPnt))
          End If
        Next

        CurTrn.Commit()
      End Using

    Else
      EchoString(ActEdt, "DS> Scale = 1.0, Rotation = 0.0, Nothing To Do !!!", True)
    End If

  End Sub

  ''' <summary>
  ''' Stretches each selected image by separate X and Y factors, keeping its origin fixed.
  ''' </summary>
  Public Sub ScaleIndependent()

    If Not HasImages(ActEdt) Then
      EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      Exit Sub
    End If

    SetCommandHelp(ActEdt, "")

    Dim Fillst As New List(Of TypedValue)
    Fillst.Add(New TypedValue(DxfCode.Start, "IMAGE"))

    ActEdt.WriteMessage(vbLf & "DS> Select Images to Process ...")
    Dim Selfil As New SelectionFilter(Fillst.ToArray)
    Dim SelSet As PromptSelectionResult = ActEdt.GetSelection(Selfil)
    If SelSet.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    Dim PmtDblOpt As New PromptDoubleOptions(vbCrLf & "DS> X-Scale Factor:")
    PmtDblOpt.AllowZero = False
    PmtDblOpt.AllowNegative = False
    PmtDblOpt.AllowNone = True
    PmtDblOpt.DefaultValue = 1.0
    Dim XDbPmt As PromptDoubleResult = ActEdt.GetDouble(PmtDblOpt)
    If XDbPmt.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    PmtDblOpt = New PromptDoubleOptions(vbCrLf & "DS> Y-Scale Factor:")
    PmtDblOpt.AllowZero = False
    PmtDblOpt.AllowNegative = False
    PmtDblOpt.AllowNone = True
    PmtDblOpt.DefaultValue = 1.0
    Dim YDbPmt As PromptDoubleResult = ActEdt.GetDouble(PmtDblOpt)
    If YDbPmt.Status <> PromptStatus.OK Then
      Exit Sub
    End If

    If Not XDbPmt.Value.Equals(1.0) OrElse Not YDbPmt.Value.Equals(1.0) Then

      'Process the Selection Set
      Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction

        'Process the scale
        For Each ObjId As ObjectId In SelSet.Value.GetObjectIds
          Dim CurRst As RasterImage = ObjId.GetObject(OpenMode.ForWrite)
          ' Each orientation axis is multiplied on its own. Example: axes 100 by 50 with X factor
          ' 2 and Y factor 1 become 200 by 50, changing the aspect ratio.
          Dim ImgXVc As Vector3d = CurRst.Orientation.Xaxis.MultiplyBy(XDbPmt.Value)
          Dim ImgYVc As Vector3d = CurRst.Orientation.Yaxis.MultiplyBy(YDbPmt.Value)
          CurRst.Orientation = New CoordinateSystem3d(CurRst.Orientation.Origin, ImgXVc, ImgYVc)
        Next

        CurTrn.Commit()
      End Using

    Else
      EchoString(ActEdt, "DS> Both Scales = 1.0, Nothing To Do !!!", True)
    End If

  End Sub

  ''' <summary>
  ''' Records a file name against a raster definition id in AppSupport.AppImgDic. A new entry also
  ''' stores the drawing's DwgGuid; an existing entry gets the name added to its file list through
  ''' CheckAdd and is written back.
  ''' </summary>
  Public Sub PostImageUpdate(ByVal DefOid As ObjectId, ByVal NewFil As String)
    Dim OldEnt As AppSupport.ImgDicType
    If Not AppSupport.AppImgDic.ContainsKey(DefOid) Then
      OldEnt.DwgSig = DwgGuid(ActEdt)
      OldEnt.FilLst = New List(Of String)(New String() {NewFil})
      AppSupport.AppImgDic.Add(DefOid, OldEnt)
    Else
      OldEnt = AppSupport.AppImgDic(DefOid)
      SupGenStrings.CheckAdd(OldEnt.FilLst, NewFil)
      AppSupport.AppImgDic(DefOid) = OldEnt
    End If
  End Sub

  ''' <summary>
  ''' Turns text typed during a selection prompt into a Teigha exception that carries the input as
  ''' its message, with status OK, so the selection call ends and the caller can catch the text.
  ''' </summary>
  Private Sub PromptKeywordInput(ByVal [sender] As Object, ByVal e As SelectionTextInputEventArgs)
    Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.OK, e.Input)
  End Sub

  ''' <summary>
  ''' Inserts each chosen image at the position, scale and rotation given by its world file; images
  ''' without a world file are reported and skipped.
  ''' </summary>
  Public Sub WorldInsert()

    'Get the option
    Dim OdlImg As New OpenFileDialog
    With OdlImg
      .Filter = "All Supported Formats|*.bmp;*.gif;*.jpg;*.png;*.tif|Windows Bitmap (*.bmp)|*.bmp|CompuServe Gif (*.gif)|*.gif|Joint Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|LizardTech MrSID Images (*.sid)|*.sid|Tagged Image File (*.tif)|*.tif"
      .Title = "Select Image Files"
      .Multiselect = True
      If .ShowDialog <> DialogResult.OK Then Exit Sub
    End With

    ' "Yes" keeps each new definition loaded; otherwise it is unloaded after insertion, which is
    ' faster.
    Dim ImgOpt As String = AcdApp.PmtGetKeyWord("DS> Load Image Definition (Slower) ", "Yes No", "Yes", False)
    If Not IsValid(ImgOpt) Then Exit Sub

    'The current database
    Dim InsCnt As Integer = 0
    Dim CurDwg As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
    Using CurTrn As Transaction = CurDwg.TransactionManager.StartTransaction

      'Import the world
      For Each ImgFil As String In OdlImg.FileNames

        'Get the extension based info
        Dim ImgExt As String = Path.GetExtension(ImgFil)
        Dim ImgRoo As String = ImgFil.Replace(ImgExt, "")
        ' The world file extension keeps the dot, the first letter and the last letter, then adds
        ' "w". Example: ".tif" gives ".tfw" and ".jpg" gives ".jgw". An extension shorter than
        ' four characters, dot included, makes Substring throw.
        Dim TmpExt As String = ImgExt.Substring(0, 2) & ImgExt.Substring(3, 1)
        Dim WldFil As String = ImgFil.Replace(ImgExt, "") & TmpExt.ToLower & "w"

        'Now check if the world file exists
        If File.Exists(WldFil) Then

          'Get the world file values
          Dim WldVal As List(Of String) = ReadWorldFile(WldFil)
          ' Values are taken by line index 0 to 5 of the world file; a file with fewer than six
          ' lines makes the indexing throw.
          Dim XSclEmc As Double = CDbl(Trim(WldVal(0)))
          Dim YRotEmc As Double = CDbl(Trim(WldVal(2)))
          Dim XRotEmc As Double = CDbl(Trim(WldVal(3)))
          Dim YSclEmc As Double = CDbl(Trim(WldVal(1)))
          Dim XOrgEmc As Double = CDbl(Trim(WldVal(4)))
          Dim YOrgEmc As Double = CDbl(Trim(WldVal(5)))

          Try

            'Create and add the image to the image dictionary
            Dim ImgDic As ObjectId = RasterImageDef.GetImageDictionary(CurDwg)
            ' The image dictionary is created the first time, so a drawing without images can
            ' still take new definitions.
            If ImgDic.IsNull Then ImgDic = RasterImageDef.CreateImageDictionary(CurDwg)
            Dim InpDic As DBDictionary = CurTrn.GetObject(ImgDic, OpenMode.ForWrite)

            'Add the image
            Dim ImgNam As String = UCase(Path.GetFileNameWithoutExtension(ImgFil))
            Dim ModRdf As RasterImageDef = Nothing
            Dim ModKey As ObjectId = ObjectId.Null
            ' Definitions are keyed by the upper-case file root, so a second image with the same
            ' root name reuses the existing definition.
            If InpDic.Contains(ImgNam) Then
              ModKey = InpDic.GetAt(ImgNam)
              ModRdf = CurTrn.GetObject(ModKey, OpenMode.ForWrite)
            Else
              ModRdf = New RasterImageDef
              ModRdf.SourceFileName = ImgFil
              ModRdf.Load()
              ModKey = InpDic.SetAt(ImgNam, ModRdf)
              CurTrn.AddNewlyCreatedDBObject(ModRdf, True)
            End If

            'Create and add raster image to block table record
            Using ModTop As New RasterImage
              ModTop.ImageDefId = ModKey
              If YRotEmc > 0 Then
                YRotEmc = -YRotEmc
              Else
                YRotEmc = Math.Abs(YRotEmc)
              End If
              If XRotEmc > 0 Then
                XRotEmc = -XRotEmc
              Else
                XRotEmc = Math.Abs(XRotEmc)
              End If
              Dim NewPos As New Point3d(XOrgEmc, YOrgEmc, 0)
              Dim XVecPnt As New Vector3d(XSclEmc * ModRdf.Size.X, YSclEmc * ModRdf.Size.X, 0)
              Dim YVecPnt As New Vector3d(YRotEmc * ModRdf.Size.Y, XRotEmc * ModRdf.Size.Y, 0)
              ModTop.Orientation = New CoordinateSystem3d(NewPos, XVecPnt, YVecPnt)

              Dim MinMax As Point3dCollection = ModTop.GetVertices
              Dim SclPnt As New Point3d

              Dim SclOne As Double = AngleFromX(MinMax(2), MinMax(1))
              Dim SclDis As Double = New Vector2d(XSclEmc, YSclEmc).Length * 0.5
              SclPnt = PolarPoint(MinMax(1), SclOne, SclDis)

              Dim RotOne As LineSegment3d = New LineSegment3d(MinMax(1), MinMax(0))
              Dim RotTwo As Double = AngleFromX(MinMax(1), MinMax(0))
              Dim RotDis As Double = New Vector2d(XRotEmc, YRotEmc).Length * 0.5
              SclPnt = PolarPoint(SclPnt, RotTwo, RotOne.Length * 2 - RotDis)

              ModTop.Orientation = New CoordinateSystem3d(SclPnt, XVecPnt, YVecPnt)

              Dim CurBtr As BlockTable = CurDwg.BlockTableId.GetObject(OpenMode.ForWrite)
              Dim ModBtr As BlockTableRecord = CurTrn.GetObject(CurBtr(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
              ModBtr.AppendEntity(ModTop)
              CurTrn.AddNewlyCreatedDBObject(ModTop, True)
              ' The image is linked back to its definition only after it is in the database, since
              ' association needs both objects to have ids.
              ModTop.AssociateRasterDef(ModRdf)
              ModTop.DisplayOptions = ImageDisplayOptions.Show Or ImageDisplayOptions.ShowUnAligned
              ModTop.ShowImage = True
              If Not ImgOpt = "Yes" Then ModRdf.Unload(True)
              InsCnt += 1
            End Using
          Catch Ex As Teigha.Runtime.Exception
            ' A database error on one file is reported with that file's name, and the loop goes on
            ' to the next file.
            EchoString(ActEdt, "DS> [" & Path.GetFileNameWithoutExtension(ImgFil) & "] " & Ex.Message, True)
            Continue For
          End Try
        Else
          EchoString(ActEdt, "DS> [" & Path.GetFileNameWithoutExtension(ImgFil) & "] World File Not Found !!!", True)
        End If
      Next
      CurTrn.Commit()
    End Using
    EchoString(ActEdt, "DS> Total of (" & InsCnt.ToString & ") images inserted, zoom extents may be necessary.", True)

  End Sub

  ''' <summary>
  ''' Returns the angle, measured in the world XY plane from the X axis, of the vector from BegPnt
  ''' to EndPnt; for example (0,0) to (0,1) gives pi/2.
  ''' </summary>
  Private Function AngleFromX(ByVal BegPnt As Point3d, ByVal EndPnt As Point3d) As Double
    Dim UseIAP As New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1))
    Return (EndPnt - BegPnt).AngleOnPlane(UseIAP)
  End Function

  ''' <summary>
  ''' Finds the program registered for editing files with the given extension by reading two default
  ''' values under HKEY_CLASSES_ROOT. Any failure, including a missing key, gives an empty string
  ''' through the empty Catch.
  ''' </summary>
  Private Function ApplicationForExtension(ByVal ChkExt As String) As String
    Dim AppPth As String = ""
    Try
      Dim ExtToFind As String = "." & ChkExt

      'Get the ID for the "Class Name"
      Dim rk As Microsoft.Win32.RegistryKey
      rk = Microsoft.Win32.Registry.ClassesRoot
      Dim rkApp As Microsoft.Win32.RegistryKey = rk.OpenSubKey(ExtToFind)
      ' The default value of the .ext key names the file class, whose shell\edit\command key holds
      ' the command line.
      Dim ClassName As String = rkApp.GetValue(Nothing).ToString
      rkApp.Close()

      'Read the "Path" for the Class Name
      Dim rkApp1 As Microsoft.Win32.RegistryKey = rk.OpenSubKey(ClassName & "\shell\edit\command")
      Dim FullPath As String = rkApp1.GetValue(Nothing).ToString
      rkApp1.Close()

      'Clean the path information and return
      FullPath = FullPath.Replace(Chr(34) & " ", Chr(34) & "|")
      FullPath = FullPath.Replace(Chr(34), Nothing)
      ' Example: "C:\Tools\editor.exe" "%1" becomes "C:\Tools\editor.exe"|"%1", then
      ' C:\Tools\editor.exe|%1, and the text before the bar is the result. A command with no quote
      ' followed by a space has no bar, so Substring throws and the empty string is returned.
      FullPath = FullPath.Substring(0, FullPath.IndexOf("|"))
      AppPth = FullPath.Trim
    Catch
    End Try
    Return AppPth
  End Function

  ''' <summary>
  ''' Builds a timestamped name in the same folder, first removing an earlier 16-character numeric
  ''' suffix so keys do not pile up on repeated processing.
  ''' </summary>
  Public Function NewImageName(ByVal OrgFil As String) As String
    Dim FilDir As String = Path.GetDirectoryName(OrgFil)
    Dim FilRoo As String = Path.GetFileNameWithoutExtension(OrgFil)
    Dim FilExt As String = Path.GetExtension(OrgFil)

    If FilRoo.Contains(".") Then
      Dim DatStr As String = FilRoo.Substring(FilRoo.LastIndexOf(".") + 1)
      ' Example: plan.1234567890123456.png has a 16-digit numeric suffix, which is removed, so the
      ' result is plan.<new key>.png; plan.v2.png keeps "plan.v2" as its root.
      If IsNumeric(DatStr) AndAlso DatStr.Length = 16 Then
        FilRoo = FilRoo.Replace("." & DatStr, "")
      End If
    End If

    Return FilDir & "\" & FilRoo & "." & DateTimeKey(Nothing) & FilExt

  End Function

  ''' <summary>
  ''' Returns the only image when the drawing has exactly one, otherwise the picked image.
  ''' ObjectId.Null means no images or a cancelled pick, which callers test with IsValid.
  ''' </summary>
  Private Function GetOrSelectImage() As ObjectId
    Dim ResId As ObjectId = ObjectId.Null
    Dim Fillst As New List(Of TypedValue)
    Fillst.Add(New TypedValue(DxfCode.Start, "IMAGE"))

    Dim Selfil As New SelectionFilter(Fillst.ToArray)
    Dim SelRes As PromptSelectionResult = ActEdt.SelectAll(Selfil)
    If Not SelRes.Status = PromptStatus.OK Then
      MsgBox("Current Drawing Contains No Images", MsgBoxStyle.Information, "RasterWorks")
      Return ResId
    End If

    Dim SelLst As New List(Of ObjectId)(SelRes.Value.GetObjectIds)
    ' The count comes from SelectAll over the whole drawing, not from any earlier selection.
    If SelLst.Count = 1 Then
      EchoString(ActEdt, "DS> Drawing Contains Only One Image, Selection Automatic.", True)
      ResId = SelLst(0)
    Else

      Dim PmtEntOpt As New PromptEntityOptions(vbLf & "DS> Select Image: ")
      PmtEntOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
      PmtEntOpt.AddAllowedClass(GetType(RasterImage), True)
      Dim ImgPmt As PromptEntityResult = ActEdt.GetEntity(PmtEntOpt)
      If ImgPmt.Status <> PromptStatus.OK Then
        Return ResId
      End If
      ResId = ImgPmt.ObjectId

    End If

    Return ResId
  End Function

  ''' <summary>
  ''' Offsets a point in the XY plane by a distance along an angle in radians, keeping Z. Example:
  ''' (1,1,5), pi/2 and 2 give (1,3,5).
  ''' </summary>
  Private Function PolarPoint(ByVal BasPnt As Point3d, _
      ByVal UseAng As Double, ByVal HorDis As Double) As Point3d

    Dim DifXVal As Double = HorDis * Math.Cos(UseAng)
    Dim DifYVal As Double = HorDis * Math.Sin(UseAng)

    Return New Point3d(BasPnt.X + DifXVal, BasPnt.Y + DifYVal, BasPnt.Z)

  End Function

  ''' <summary>
  ''' Splits the world file text into lines: on CR when CRLF is present, otherwise on LF. Text with
  ''' no line break gives an empty list.
  ''' </summary>
  Private Function ReadWorldFile(ByVal FilNam As String) As List(Of String)

    Dim FilLst As New List(Of String)

    Dim FilCnt As String = File.ReadAllText(FilNam)
    ' When splitting on CR, every line after the first keeps the LF that followed the CR at its
    ' start.
    If InStr(FilCnt, vbCrLf) <> 0 Then
      FilLst.AddRange(FilCnt.Split(CChar(vbCr)))
    ElseIf InStr(FilCnt, vbLf) <> 0 Then
      FilLst.AddRange(FilCnt.Split(CChar(vbLf)))
    End If

    Return FilLst

  End Function

  ''' <summary>
  ''' Creates one new drawing per chosen image that has a world file, holding that image placed by
  ''' the world file values, and saves it beside the image with a .dwg extension.
  ''' </summary>
  Public Sub WorldMakeDwgs()

    'Load select list
    Dim OdlImg As New OpenFileDialog
    With OdlImg
      .Filter = "All Supported Formats|*.bmp;*.gif;*.jpg;*.png;*.tif|Windows Bitmap (*.bmp)|*.bmp|CompuServe Gif (*.gif)|*.gif|Joint Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|LizardTech MrSID Images (*.sid)|*.sid|Tagged Image File (*.tif)|*.tif"
      .Title = "Select Image Files"
      .Multiselect = True
      If .ShowDialog <> DialogResult.OK Then Exit Sub
    End With

    'Process images
    Dim DwgCnt As Integer = 0
    For Each ImgFil As String In OdlImg.FileNames

      'Get the extension based info
      Dim ImgExt As String = Path.GetExtension(ImgFil)
      Dim ImgRoo As String = ImgFil.Replace(ImgExt, "")
      Dim TmpExt As String = ImgExt.Substring(0, 2) & ImgExt.Substring(3, 1)
      Dim WldFil As String = ImgFil.Replace(ImgExt, "") & TmpExt.ToLower & "w"

      'Now check if the world file exists
      If File.Exists(WldFil) Then

        'Get the world file values
        Dim DwgFil As String = ImgFil.Replace(Path.GetExtension(ImgFil), ".dwg")
        Dim WldVal As List(Of String) = ReadWorldFile(WldFil)
        Dim XSclEmc As Double = CDbl(Trim(WldVal(0)))
        Dim YRotEmc As Double = CDbl(Trim(WldVal(2)))
        Dim XRotEmc As Double = CDbl(Trim(WldVal(3)))
        Dim YSclEmc As Double = CDbl(Trim(WldVal(1)))
        Dim XOrgEmc As Double = CDbl(Trim(WldVal(4)))
        Dim YOrgEmc As Double = CDbl(Trim(WldVal(5)))

        'Create the new database with single image
        Dim CurDwg As Database = New Database(True, False)
        ' Try/Finally disposes each new database even when loading, placing or saving fails.
        Try
        ' The database is built with default objects and no document, so it is edited purely
        ' through its own transaction.
        Using CurTrn As Transaction = CurDwg.TransactionManager.StartTransaction

          'Create the new definition
          Dim ImgDic As ObjectId = RasterImageDef.GetImageDictionary(CurDwg)
          If ImgDic.IsNull Then ImgDic = RasterImageDef.CreateImageDictionary(CurDwg)
          Dim InpDic As DBDictionary = CurTrn.GetObject(ImgDic, OpenMode.ForRead)
          Dim ImgNam As String = UCase(Path.GetFileNameWithoutExtension(ImgFil))
          Dim DefOid As ObjectId
          Dim RasDef As RasterImageDef
          Dim ModTop As New RasterImage

          'Define the image
          RasDef = New RasterImageDef
          RasDef.SourceFileName = ImgFil
          RasDef.Load()
          InpDic.UpgradeOpen()
          DefOid = InpDic.SetAt(ImgNam, RasDef)
          CurTrn.AddNewlyCreatedDBObject(RasDef, True)

          'Create and add raster image to block table record
          ModTop.ImageDefId = DefOid
          If YRotEmc > 0 Then
            YRotEmc = -YRotEmc
          Else
            YRotEmc = Math.Abs(YRotEmc)
          End If
          If XRotEmc > 0 Then
            XRotEmc = -XRotEmc
          Else
            XRotEmc = Math.Abs(XRotEmc)
          End If
          Dim NewPos As New Point3d(XOrgEmc, YOrgEmc, 0)
          Dim XVecPnt As New Vector3d(XSclEmc * RasDef.Size.X, YSclEmc * RasDef.Size.X, 0)
          Dim YVecPnt As New Vector3d(YRotEmc * RasDef.Size.Y, XRotEmc * RasDef.Size.Y, 0)
          ModTop.Orientation = New CoordinateSystem3d(NewPos, XVecPnt, YVecPnt)

          'Scale/Rotate off center
          Dim MinMax As Point3dCollection = ModTop.GetVertices
          Dim SclXDis As Double = New Vector2d(XSclEmc, YSclEmc).Length * 0.5
          Dim SclYDis As Double = New Vector2d(XRotEmc, YRotEmc).Length * 0.5
          Dim SclPnt As New Point3d
          Dim SclOne As Double = AngleFromX(MinMax(2), MinMax(1))
          SclPnt = PolarPoint(MinMax(1), SclOne, SclXDis)
          Dim RotOne As LineSegment3d = New LineSegment3d(MinMax(1), MinMax(0))
          Dim RotTwo As Double = AngleFromX(MinMax(1), MinMax(0))
          SclPnt = PolarPoint(SclPnt, RotTwo, RotOne.Length * 2 - SclYDis)
          ModTop.Orientation = New CoordinateSystem3d(SclPnt, XVecPnt, YVecPnt)

          'Add the entity
          Dim ModBtr As BlockTableRecord = CType(CurTrn.GetObject(CurDwg.BlockTableId, _
              OpenMode.ForRead), BlockTable)(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite)
          ModBtr.AppendEntity(ModTop)
          CurTrn.AddNewlyCreatedDBObject(ModTop, True)
          ModTop.AssociateRasterDef(RasDef)

          'Update
          CurTrn.Commit()
          ' The count rises only after Commit succeeds, so a drawing that fails in the transaction
          ' is not counted.
          DwgCnt += 1
        End Using

        'Zoom to entity
        Call GenDrawObjs.DbZoomExtents(CurDwg)

        'Save the results
        CurDwg.SaveAs(DwgFil, DwgVersion.Current)
        Finally
        ' Disposing the database releases it whether or not SaveAs succeeded.
        CurDwg.Dispose()
        End Try

      End If

    Next

    'Summarize
    EchoString(ActEdt, "DS> Total of (" & DwgCnt.ToString & ") drawings created from world files.", True)
  End Sub

  ''' <summary>
  ''' Writes a world file next to each selected image's source file from the image's current
  ''' pixel-to-model transform.
  ''' </summary>
  Public Sub WorldMakeFile()

    'Check for image
    If Not HasImages(ActEdt) Then
      EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      Exit Sub
    End If

    Dim CurEdt As Bricscad.EditorInput.Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
    Dim CmdHlp As String = "DS> Important: World files automatically written to the image folder ..."
    CurEdt.WriteMessage(vbCrLf & CmdHlp & vbCr)
    Dim FilLst(0) As TypedValue
    FilLst(0) = New TypedValue(DxfCode.Start, "IMAGE")
    Dim SelFil As SelectionFilter = New SelectionFilter(FilLst)
    Dim SelRes As PromptSelectionResult = CurEdt.GetSelection(SelFil)

    If SelRes.Status = PromptStatus.OK Then
      Dim Incnt As Integer = 0
      Using CurTrn As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction

        For Each RasOid As ObjectId In SelRes.Value.GetObjectIds
          Dim CurRst As RasterImage = CurTrn.GetObject(RasOid, OpenMode.ForRead)
          Dim BasImg As String = CType(CurTrn.GetObject(CurRst.ImageDefId, _
              OpenMode.ForRead, True), RasterImageDef).SourceFileName

          Dim ImgTyp As String = Path.GetExtension(BasImg)
          Dim ImgBas As String = BasImg.Replace(ImgTyp, Nothing)
          Dim ImgExt As String = ImgTyp.Substring(0, 2) & ImgTyp.Substring(3, 1)
          Dim WldFil As String = BasImg.Replace(ImgTyp, Nothing) & ImgExt.ToLower & "w"

          'Backup if needed
          If File.Exists(WldFil) Then
            ' An existing world file is copied to a .bak once; a later run keeps the first backup
            ' and does not overwrite it.
            Dim BakFil As String = Path.GetDirectoryName(WldFil) & "\" & _
                Path.GetFileNameWithoutExtension(WldFil) & ".bak"
            If Not File.Exists(BakFil) Then File.Copy(WldFil, BakFil)
          End If

          'Get the information
          Dim ModXfm As CoordinateSystem3d = CurRst.PixelToModelTransform.CoordinateSystem3d

          'Create the file
          Using WldStm As New StreamWriter(WldFil, False, System.Text.Encoding.Default)
            ' Line order is X axis X, X axis Y, Y axis X, Y axis Y, origin X, origin Y, each with
            ' 16 decimal places; the file is overwritten, not appended.
            WldStm.WriteLine(ModXfm.Xaxis.X.ToString("f16"))
            WldStm.WriteLine(ModXfm.Xaxis.Y.ToString("f16"))
            WldStm.WriteLine(ModXfm.Yaxis.X.ToString("f16"))
            WldStm.WriteLine(ModXfm.Yaxis.Y.ToString("f16"))
            WldStm.WriteLine(ModXfm.Origin.X.ToString("f16"))
            WldStm.WriteLine(ModXfm.Origin.Y.ToString("f16"))
            WldStm.Close()
          End Using

          Incnt += 1

        Next
      End Using
      EchoString(ActEdt, "DS> Total of (" & Incnt.ToString & ") world files created.", True)
    End If

  End Sub

  ''' <summary>
  ''' Brings up the chosen image's file: it activates a running program whose window title starts
  ''' with the file name, or opens the file with its associated program.
  ''' </summary>
  Public Sub WindowsView()

    SetCommandHelp(ActEdt, "")

    Dim RasIds As ObjectId = GetOrSelectImage()
    If Not RasIds.IsValid Then Exit Sub

    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim RasRst As RasterImage = RasIds.GetObject(OpenMode.ForRead)
      Dim RasDef As RasterImageDef = RasRst.ImageDefId.GetObject(OpenMode.ForRead)
      Dim ImgPth As String = RasDef.ActiveFileName
      If File.Exists(ImgPth) Then
        Dim ProId As Integer = 0
        For Each ActPrc As Process In Process.GetProcesses
          ' A match needs the main window title to start with the bare file name, so a window
          ' titled only by program name is not found.
          If ActPrc.MainWindowTitle.StartsWith(Path.GetFileName(ImgPth)) Then
            ProId = ActPrc.Id
            Exit For
          End If
        Next
        If ProId > 0 Then
          AppActivate(ProId)
        Else
          Process.Start(ImgPth)
        End If
      Else
        MsgBox("Cannot Find Image", MsgBoxStyle.Exclamation, "RasterWorks")
      End If
      CurTrn.Commit()
    End Using
  End Sub

End Module
