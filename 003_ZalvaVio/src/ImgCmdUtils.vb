Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.Security
Imports Microsoft.Win32

Partial Public Module ImgCmdUtils
#If False Then ' 009's copy holds these

#Region "Variables"

   ''' <summary>
   ''' Holds one image's sort record: its array slot, reference id, width, height, insertion point
   ''' and file name. CompImgInd reads only InsPnt, so the other fields travel with the record
   ''' through a sort without affecting its order.
   ''' </summary>
   Private Structure ImgIndType

#Region "Declarations"

      Dim ArrInd As Integer
      Dim RefOid As ObjectId
      Dim RefWid As Double
      Dim RefHgt As Double
      Dim InsPnt As Point3d
      Dim FilNam As String

#End Region

   End Structure

#End Region

#Region "24.2.1 - Image"

   ''' <summary>
   ''' Takes four picked points as an old line (base to reference) and a new line (new base to new
   ''' reference). Each selected image gets the move, uniform scale and rotation that carry the old
   ''' line onto the new one. With Float set to Yes, objects overlapping the moved images are then
   ''' drawn above them.
   ''' </summary>
   Public Sub AlignFloat()
      If HasImages(ActEdt()) Then
         SetCommandHelp(ActEdt(), "")
         Dim BasOpt As New PromptPointOptions(vbCrLf & "DS> Image Base Point:")
         Dim BasRes As PromptPointResult = ActEdt.GetPoint(BasOpt)
         If BasRes.Status = PromptStatus.OK Then
            Dim RefOpt As New PromptPointOptions(vbCrLf & "DS> Image Reference Point:")
            Dim RefRes As PromptPointResult = ActEdt.GetPoint(RefOpt)
            If RefRes.Status = PromptStatus.OK Then
               Dim NewBasOpt As New PromptPointOptions(vbCrLf & "DS> New Base Point:")
               Dim NewBasRes As PromptPointResult = ActEdt.GetPoint(NewBasOpt)
               If NewBasRes.Status = PromptStatus.OK Then
                  Dim NewRefOpt As New PromptPointOptions(vbCrLf & "DS> New Reference Point:")
                  Dim NewRefRes As PromptPointResult = ActEdt.GetPoint(NewRefOpt)
                  If NewRefRes.Status = PromptStatus.OK Then
                     ' Yes is the default, so pressing Enter floats overlapping geometry. No
                     ' leaves the draw order untouched.
                     Dim FloOpt As New PromptKeywordOptions(vbCrLf & "DS> Float Geometry:")
                     FloOpt.Keywords.Add("Yes")
                     FloOpt.Keywords.Add("No")
                     FloOpt.Keywords.Default = "Yes"
                     Dim FloRes As PromptResult = ActEdt.GetKeywords(FloOpt)
                     If FloRes.Status = PromptStatus.OK Then
                        Dim TypVal As New List(Of TypedValue)
                        TypVal.Add(New TypedValue(DxfCode.Start, "IMAGE"))
                        ActEdt.WriteMessage(vbLf & "DS> Select Images to Process ...")
                        Dim Fltr As New SelectionFilter(TypVal.ToArray)
                        Dim Res As PromptSelectionResult = ActEdt.GetSelection(Fltr)
                        If Res.Status = PromptStatus.OK Then
                           Dim RotAng As Double = 0
                           ' The translation takes the old base point onto the new base point. It
                           ' is applied first, so the later scale and rotation can both use the
                           ' new base as their fixed point.
                           Dim VecLin As Vector3d = BasRes.Value.GetVectorTo(NewBasRes.Value)
                           Dim LinOld, LinNew As Double
                           ' The scale factor is the new line length divided by the old one.
                           ' Example: base (0,0), reference (10,0), new base (5,5), new reference
                           ' (5,25) give LinOld 10 and LinNew 20, so the images are doubled about
                           ' (5,5).
                           LinOld = SupGenPoint3d.DistanceTo(BasRes.Value, RefRes.Value,
                                               False)
                           LinNew = SupGenPoint3d.DistanceTo(NewBasRes.Value, NewRefRes.Value,
                                               False)
                           Dim RefInt As New Point3d
                           ' When the two picked lines meet, RefInt receives their intersection
                           ' and the rotation is the angle between the old and new reference
                           ' points as seen from it. In the example above, the lines y=0 and x=5
                           ' meet at (5,0), and the angle from (10,0) to (5,25) about that point
                           ' is a right angle.
                           If SupExtMath.PntIntDirDir(BasRes.Value, RefRes.Value,
                          NewBasRes.Value, NewRefRes.Value, RefInt) > 0 Then
                              RotAng = SupExtMath.Angle3P(RefInt, RefRes.Value, NewRefRes.Value,
                                          False)
                           Else
                              ' The azimuth branch is taken when PntIntDirDir finds no
                              ' intersection, for example with parallel lines. The rotation is
                              ' then the difference of the two normalised azimuths, so two lines
                              ' pointing the same way give 0.
                              Dim AzmOld, AzmNew As Double
                              AzmOld = SupExtMath.Azimuth(BasRes.Value, RefRes.Value) + 360
                              AzmNew = SupExtMath.Azimuth(NewBasRes.Value, NewRefRes.Value) + 360
                              RotAng = SupGenMath.AzimuthNormal(AzmOld) - SupGenMath.AzimuthNormal(AzmNew)
                           End If
                           Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction

                              Dim ImgOid As ObjectId

                              Dim ImgOidLst As New List(Of ObjectId)
                              ' The draw order table of model space is opened once for write.
                              ' Every object to float is gathered first and moved in one call
                              ' after the loop.
                              Dim ModRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
                              Dim DwgOrd As DrawOrderTable = CType(Trans.GetObject(ModRec.DrawOrderTableId, OpenMode.ForWrite), DrawOrderTable)

                              Dim ImgRef As RasterImage

                              For Each ImgOid In Res.Value.GetObjectIds
                                 ImgRef = CType(ImgOid.GetObject(OpenMode.ForWrite), RasterImage)
                                 ' The order is move, then scale, then rotate. Both the scale and
                                 ' the rotation are centred on the new base point, where the old
                                 ' base now lies, so that point stays put and the reference
                                 ' direction turns onto the new line.
                                 ImgRef.TransformBy(Matrix3d.Displacement(VecLin))
                                 ImgRef.TransformBy(Matrix3d.Scaling(LinNew / LinOld, NewBasRes.Value))
                                 ' RotAng is in degrees and is converted before building the
                                 ' rotation about the world Z axis through the new base point.
                                 ImgRef.TransformBy(Matrix3d.Rotation(SupGenDouble.ToRadians(RotAng),
                                             New Vector3d(0, 0, 1), NewBasRes.Value))
                                 If FloRes.StringResult = "Yes" Then
                                    ' The corners are read after the transforms, so the crossing
                                    ' polygon follows the image's new footprint rather than its
                                    ' old position.
                                    Dim Cnrs As List(Of Point3d) = SupGenRasterRef.Corners(ImgRef)
                                    Dim TypValLoc As New List(Of TypedValue)
                                    TypValLoc.Add(New TypedValue(DxfCode.Start, "*"))
                                    Dim FltrLoc As New SelectionFilter(TypValLoc.ToArray)
                                    Dim ResLoc As PromptSelectionResult =
                                        ActEdt.SelectCrossingPolygon(SupGenPntCollection.ToCollection(Cnrs), FltrLoc)
                                    If ResLoc.Status = PromptStatus.OK Then
                                       Dim ImgOidLoc As ObjectId
                                       For Each ImgOidLoc In ResLoc.Value.GetObjectIds
                                          ' Only the image being processed is excluded. Another
                                          ' selected image crossing its footprint is still
                                          ' collected and floated. CheckAdd keeps an object that
                                          ' overlaps several images from being listed twice.
                                          If Not ImgOidLoc.Equals(ImgOid) Then SupGenObjectId.CheckAdd(ImgOidLst, ImgOidLoc)
                                       Next
                                    End If
                                 End If
                              Next ImgOid
                              ' The draw order is touched only when floating was requested and at
                              ' least one overlapping object was found.
                              If FloRes.StringResult = "Yes" AndAlso ImgOidLst.Count > 0 Then
                                 DwgOrd.MoveToTop(SupGenObjectId.ToCollection(ImgOidLst))
                              End If
                              Trans.Commit()
                           End Using
                        End If
                     End If
                  End If
               End If
            End If
         End If
      Else
         EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      End If
   End Sub

   ''' <summary>
   ''' Converts a windowed part of an image into a block of coloured unit-square inserts. The region
   ''' is saved to a temporary PNG and read back as a bitmap. A shared 1x1 unit block is found or
   ''' created. Runs of equal-coloured pixels are merged into scaled inserts of that unit block
   ''' inside a new block. One reference to the new block is placed over the window in model space.
   ''' </summary>
   Public Sub Block()
      SetCommandHelp(ActEdt(), "")
      Dim ImgOid As ObjectId = GetOrSelectImage()
      If ImgOid.IsValid Then
         Dim Opt As New PromptPointOptions(vbCrLf & "DS> First Corner): ")
         Dim Res As PromptPointResult = ActEdt.GetPoint(Opt)
         If Res.Status = PromptStatus.OK Then
            Dim CornerOpt As New PromptCornerOptions(vbCrLf & "DS> Other Corner): ", Res.Value)
            Dim CornerRes As PromptPointResult = ActEdt.GetCorner(CornerOpt)
            If CornerRes.Status = PromptStatus.OK Then
               Dim Fact As Double = 0
               Dim Ext As New Extents3d
               Ext.AddPoint(Res.Value)
               Ext.AddPoint(CornerRes.Value)
               Dim BlkNam As String = SupGenDateTime.DateTimeKey(Nothing)
               ' The marker text is stored in the Comments of the anonymous unit block. Later runs
               ' find and reuse that same block instead of creating another one.
               Dim BlkDef As String = "ImageBind Pixel"
               Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                  Dim ModRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
                  Dim BlkTab As BlockTable = CType(ActDbs.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)
                  Dim ImgRef As RasterImage = CType(ImgOid.GetObject(OpenMode.ForRead), RasterImage)
                  Dim ImgDef As RasterImageDef = CType(ImgRef.ImageDefId.GetObject(OpenMode.ForRead), RasterImageDef)
                  ' BegPix and EndPix are the pixel positions of the window's upper-left and
                  ' lower-right corners on the image.
                  Dim BegPix As Point = SupGenRasterRef.PixelCoord(ImgRef, New Point3d(Ext.MinPoint.X, Ext.MaxPoint.Y, 0))
                  Dim EndPix As Point = SupGenRasterRef.PixelCoord(ImgRef, New Point3d(Ext.MaxPoint.X, Ext.MinPoint.Y, 0))
                  ' The temporary PNG has a fixed name in the temp folder, so each run overwrites
                  ' it. It is deleted once the bitmap built from it is no longer held.
                  Dim TmpFil As String = System.IO.Path.GetTempPath & "\tempfile.png"
                  SaveRegion(ImgRef, Ext, TmpFil, True)
                  Using UseImg As Bitmap = LoadByStream(TmpFil)
                     Dim Wid, Hgt As Integer
                     Wid = UseImg.Width
                     Hgt = UseImg.Height
                     ' Pixels read and changed through LckBmp drive the whole conversion. Pixels
                     ' already turned into geometry are painted white so that later scan steps
                     ' skip them.
                     Using LckBmp As New LockedBitmap(UseImg)
                        Dim BlkObjId As ObjectId = ObjectId.Null
                        ' The block table is searched for an anonymous block whose Comments equal
                        ' BlkDef. If one exists, its id becomes the target of every pixel insert.
                        For Each BlkOid As ObjectId In BlkTab
                           Dim BlkRec As BlockTableRecord =
                               CType(BlkOid.GetObject(OpenMode.ForRead), BlockTableRecord)
                           If BlkRec.IsAnonymous AndAlso BlkRec.Comments = BlkDef Then
                              BlkObjId = BlkRec.ObjectId
                              Exit For
                           End If
                        Next
                        If BlkObjId = ObjectId.Null Then
                           Using MySeg As New BlockTableRecord
                              With MySeg
                                 ' The name "*U" makes the database assign a fresh anonymous block
                                 ' name. The Solid's corners run (0,0), (1,0), (0,-1), (1,-1),
                                 ' with the third and fourth corners under the first and second,
                                 ' which gives a filled unit square. The square hangs right and
                                 ' down from the origin, matching image rows that grow downward.
                                 .Name = "*U"
                                 .Comments = BlkDef
                                 BlkTab.Add(MySeg)
                                 Trans.AddNewlyCreatedDBObject(MySeg, True)
                                 BlkObjId = MySeg.ObjectId
                                 Dim CornPnt1, CornPnt2 As Point3d
                                 CornPnt1 = New Point3d(0, 0, 0)
                                 CornPnt2 = New Point3d(1, 0, 0)
                                 Dim CornPnt3 As New Point3d(0, -1, 0)
                                 Dim CornPnt4 As New Point3d(1, -1, 0)
                                 Dim MySolid As New Solid(CornPnt1, CornPnt2, CornPnt3, CornPnt4)
                                 ' Colour index 0 is ByBlock, so the square takes the colour set
                                 ' on each insert. That is how one unit block can show every pixel
                                 ' colour.
                                 MySolid.ColorIndex = 0
                                 .AppendEntity(MySolid)
                                 Trans.AddNewlyCreatedDBObject(MySolid, True)
                              End With
                           End Using
                        End If
                        Dim StdNow As DateTime = Now
                        ' ClrTol is the allowed distance from white for a pixel to count as
                        ' background. DrwMod picks the output: 0 merges runs into rectangles, 1
                        ' places one unit insert per pixel, and 2 or more draws a Solid per pixel.
                        Dim ClrTol As Byte = 20
                        Dim DrwMod As Integer = 0
                        EchoString(ActEdt, "DS> Building Block Definition ... ", False)
                        SupGenSystem.DoEvents()
                        Using MySeg2 As New BlockTableRecord
                           With MySeg2
                              .Name = BlkNam
                              BlkTab.Add(MySeg2)
                              Trans.AddNewlyCreatedDBObject(MySeg2, True)
                              ' The first pass paints fully transparent pixels white, so that they
                              ' fall under the background test in the next pass and produce no
                              ' geometry.
                              For I = 0 To Hgt - 1
                                 For J = 0 To Wid - 1
                                    If LckBmp.GetPixel(J, I).A = 0 Then
                                       LckBmp.SetPixel(J, I, Drawing.Color.White)
                                    End If
                                 Next J
                              Next I
                              ' The second pass scans row by row from the top, and left to right
                              ' within a row. Every pixel that is not near white starts a new
                              ' cell.
                              For I = 0 To Hgt - 1
                                 For J = 0 To Wid - 1
                                    Dim NewClr As Drawing.Color = LckBmp.GetPixel(J, I)
                                    If Not SupGenColor.IsSimilar(NewClr, Drawing.Color.White, ClrTol) Then
                                       Dim WidUse As Integer = 1
                                       Dim HgtUse As Integer = 1
                                       If DrwMod = 0 Then
                                          ' The horizontal run extends to the right while pixels
                                          ' exactly equal the starting colour. Each consumed pixel
                                          ' is whitened and WidUse counts the run length.
                                          If J < Wid - 1 AndAlso LckBmp.GetPixel(J + 1, I) = NewClr Then
                                             For XX = J + 1 To Wid - 1
                                                If Not LckBmp.GetPixel(XX, I) = NewClr Then Exit For
                                                LckBmp.SetPixel(XX, I, Drawing.Color.White)
                                                WidUse += 1
                                             Next XX
                                          End If
                                          ' The rectangle grows down one row at a time while the
                                          ' whole span under the run matches. Example: rows "RRRB"
                                          ' and "RRR." starting at column 0 give WidUse 3. The
                                          ' second row matches across all three columns, so HgtUse
                                          ' becomes 2 and both rows' red pixels are consumed by
                                          ' one insert.
                                          If WidUse > 1 AndAlso I < Hgt - 1 Then
                                             For Y = I + 1 To Hgt - 1
                                                Dim WidCnt As Integer = 0
                                                For X = J To J + WidUse - 1
                                                   If Not LckBmp.GetPixel(X, Y) = NewClr Then Exit For
                                                   WidCnt += 1
                                                Next X
                                                If WidCnt = WidUse Then
                                                   For X = J To J + WidUse - 1
                                                      LckBmp.SetPixel(X, Y, Drawing.Color.White)
                                                   Next X
                                                   HgtUse += 1
                                                Else
                                                   Exit For
                                                End If
                                             Next Y
                                          End If
                                       End If
                                       If DrwMod < 2 Then
                                          Dim InsPnt As New Point3d(J, -I, 0)
                                          Using InsRef As New BlockReference(InsPnt, BlkObjId)
                                             With InsRef
                                                .Color = SupExtColor.System2Color(NewClr)
                                                .ScaleFactors = New Scale3d(WidUse, HgtUse, 1)
                                             End With
                                             .AppendEntity(InsRef)
                                             Trans.AddNewlyCreatedDBObject(InsRef, True)
                                          End Using
                                       Else
                                          ' In Solid mode each pixel becomes its own filled square
                                          ' with the same downward layout as the unit block, and
                                          ' gets its colour directly.
                                          Dim CornPnt1 As New Point3d(J + 0, -I + 0, 0)
                                          Dim CornPnt2 As New Point3d(J + 1, -I + 0, 0)
                                          Dim CornPnt3 As New Point3d(J + 0, -I - 1, 0)
                                          Dim CornPnt4 As New Point3d(J + 1, -I - 1, 0)
                                          Dim BlkSol As New Solid(CornPnt1, CornPnt2, CornPnt3, CornPnt4)
                                          BlkSol.Color = SupExtColor.System2Color(NewClr)
                                          .AppendEntity(BlkSol)
                                          Trans.AddNewlyCreatedDBObject(BlkSol, True)
                                       End If
                                    End If
                                 Next J
                              Next I
                           End With
                        End Using
                        ' The elapsed time is measured from StdNow, which was taken just before
                        ' the block was built.
                        EchoString(ActEdt, "DS> Building Block Definition ... " & Now.Subtract(StdNow).TotalSeconds.ToString("0.00 Seconds"), True)
                        SupGenSystem.DoEvents()
                        ' LenX and LenY are model units per pixel across and down. Example: a
                        ' window 50 units wide over a 200-pixel-wide bitmap gives LenX 0.25. Fact
                        ' is their average and is used only in the closing message.
                        Dim LenX As Double = Width(Ext) / UseImg.Width
                        Dim LenY As Double = Height(Ext) / UseImg.Height
                        Fact = SupGenDouble.DivideBy(SupGenDouble.Add(LenX, LenY), 2)
                        ' The reference goes at the window's upper-left corner because the block's
                        ' geometry grows right and down from its origin. It copies the image's
                        ' layer and colour.
                        Using BldRef As New BlockReference(UpperLeft(Ext), BlkTab.Item(BlkNam))
                           With BldRef
                              .SetDatabaseDefaults()
                              .ScaleFactors = New Scale3d(LenX, LenY, 1)
                              .Layer = ImgRef.Layer
                              .Color = ImgRef.Color
                              ModRec.AppendEntity(BldRef)
                              Trans.AddNewlyCreatedDBObject(BldRef, True)
                           End With
                        End Using
                     End Using
                  End Using
                  ' The temporary file is deleted only after the Using blocks holding the bitmap
                  ' and its pixel wrapper have closed.
                  IO.File.Delete(TmpFil)
                  EchoString(ActEdt, "DS> Committing Transaction ... ", False)
                  SupGenSystem.DoEvents()
                  Trans.Commit()
                  EchoString(ActEdt, "DS> Committing Transaction ... Done.", True)
                  SupGenSystem.DoEvents()
                  EchoString(ActEdt, "DS> One insert of " & BlkNam & " inserted at windowed location, this insert", True)
                  EchoString(ActEdt, "DS> (scale " & Fact.ToString("N4") & ") may not appear visible since it overlays exactly.", True)
               End Using
            End If
         End If
      End If
   End Sub

   ''' <summary>
   ''' Clips one picked image to the outline of one picked boundary entity. The boundary's points
   ''' are mapped into the image's pixel space and set as a polygonal clip.
   ''' </summary>
   Public Sub BoundClip()
      If HasImages(ActEdt()) Then
         SetCommandHelp(ActEdt(), "")
         Dim ImgOpt As New PromptEntityOptions(vbLf & "DS> Select Image:")
         ImgOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
         ImgOpt.AddAllowedClass(GetType(RasterImage), True)
         Dim ImgRes As PromptEntityResult = ActEdt.GetEntity(ImgOpt)
         If ImgRes.Status = PromptStatus.OK Then
            Dim BndOpt As New PromptEntityOptions(vbLf & "DS> Select Boundary:")
            BndOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
            Dim BndRes As PromptEntityResult = ActEdt.GetEntity(BndOpt)
            If BndRes.Status = PromptStatus.OK Then
               Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                  Dim ImgRef As RasterImage = CType(ImgRes.ObjectId.GetObject(OpenMode.ForWrite), RasterImage)
                  Dim BndEnt As Entity = CType(BndRes.ObjectId.GetObject(OpenMode.ForRead), Entity)
                  Dim BndPnt As List(Of Point3d) = SupGenEntity.Points(BndEnt, -1)
                  Dim BndPnt2D As New Point2dCollection
                  ' Clip boundaries are held in pixel coordinates, so model points go through the
                  ' inverse of PixelToModelTransform. BoundGen uses the forward transform to come
                  ' back. Convert2d on a default plane keeps X and Y and drops Z.
                  Dim ImgMat As Matrix3d = ImgRef.PixelToModelTransform.Inverse
                  For Each Pnt As Point3d In BndPnt
                     BndPnt2D.Add(Pnt.TransformBy(ImgMat).Convert2d(New Plane))
                  Next
                  ' The boundary is set first and clipping is switched on after it, so the image
                  ' is clipped by the new polygon.
                  ImgRef.SetClipBoundary(ClipBoundaryType.Poly, BndPnt2D)
                  ImgRef.IsClipped = True
                  Trans.Commit()
               End Using
            End If
         End If
      Else
         EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      End If
   End Sub

   ''' <summary>
   ''' Draws the current clip outline of one picked image as a closed polyline in model space. This
   ''' is the reverse of BoundClip.
   ''' </summary>
   Public Sub BoundGen()
      If HasImages(ActEdt()) Then
         SetCommandHelp(ActEdt(), "")
         Dim ImgOpt As New PromptEntityOptions(vbLf & "DS> Select Image:")
         ImgOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
         ImgOpt.AddAllowedClass(GetType(RasterImage), True)
         Dim ImgRes As PromptEntityResult = ActEdt.GetEntity(ImgOpt)
         If ImgRes.Status = PromptStatus.OK Then
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
               Dim ModRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
               Dim ImgRef As RasterImage = CType(ImgRes.ObjectId.GetObject(OpenMode.ForWrite), RasterImage)
               If ImgRef.IsClipped Then
                  ' Each pixel-space clip vertex is mapped to model space with
                  ' PixelToModelTransform. It is then added as a straight polyline vertex with
                  ' zero bulge and zero widths.
                  Dim ImgBnd As List(Of Point3d) = SupGenPoint2d.To3D(SupGenPntCollection.ToList(ImgRef.GetClipBoundary))
                  Dim Mat As Matrix3d = ImgRef.PixelToModelTransform
                  Dim BndPoly As New Polyline(ImgBnd.Count)
                  BndPoly.SetDatabaseDefaults(ActDbs)
                  For I As Integer = 0 To ImgBnd.Count - 1
                     Dim Pnt As Point3d = ImgBnd(I).TransformBy(Mat)
                     BndPoly.AddVertexAt(I, SupGenPoint3d.To2D(Pnt), 0, 0, 0)
                  Next
                  BndPoly.Closed = True
                  ModRec.AppendEntity(BndPoly)
                  Trans.AddNewlyCreatedDBObject(BndPoly, True)
               Else
                  ' For an unclipped image only a message is shown. The transaction is still
                  ' committed, with nothing added.
                  MsgBox("Selected image reference is not clipped.", vbInformation)
               End If
               Trans.Commit()
            End Using
         End If
      Else
         EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      End If
   End Sub

   ''' <summary>
   ''' Erases image pixels inside each selected closed shape, working through ImgEditorObj, and
   ''' saves the image once after every shape is applied.
   ''' </summary>
   Public Sub ClearAreas()
      SetCommandHelp(ActEdt(), "")
      Dim ImgOid As ObjectId = GetOrSelectImage()
      If ImgOid.IsValid Then
         ActEdt.WriteMessage(vbLf & "DS> Select Objects ...")
         Dim TypVal As New List(Of TypedValue)
         TypVal.Add(New TypedValue(DxfCode.Start, "*"))
         Dim Fltr As New SelectionFilter(TypVal.ToArray)
         Dim Res As PromptSelectionResult = ActEdt.GetSelection(Fltr)
         If Res.Status = PromptStatus.OK Then
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
               Using EdtObj As New ImgEditorObj(ImgOid)
                  If EdtObj.IsValid Then
                     Dim EntOid As ObjectId
                     For Each EntOid In Res.Value.GetObjectIds
                        Dim Ent As Entity = CType(EntOid.GetObject(OpenMode.ForRead), Entity)
                        Dim Pnts As List(Of Point3d) = SupGenEntity.Points(Ent, -1)
                        ' A shape needs more than two points to enclose an area. Lines, points and
                        ' similar entities that give two or fewer points are skipped.
                        If Pnts.Count > 2 Then EdtObj.EraseArea(Pnts)
                     Next
                     EdtObj.Save()
                  End If
               End Using
               Trans.Commit()
            End Using
         End If
      End If
   End Sub

   ''' <summary>
   ''' Copies the bitmap behind the chosen image's definition to the Windows clipboard. Whether it
   ''' succeeded is judged by checking the clipboard afterwards.
   ''' </summary>
   Public Sub ClipCopy()
      SetCommandHelp(ActEdt(), "")
      Dim ImgOid As ObjectId = GetOrSelectImage()
      If ImgOid.IsValid Then
         Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim ImgRef As RasterImage = CType(ImgOid.GetObject(OpenMode.ForRead), RasterImage)
            Dim ImgDef As RasterImageDef = CType(ImgRef.ImageDefId.GetObject(OpenMode.ForRead), RasterImageDef)
            Dim UseBmp As Bitmap = GetBitmap(ImgDef)
            Clipboard.Clear()
            Clipboard.SetImage(UseBmp)
            If Clipboard.ContainsImage Then
               EchoString(ActEdt, "DS> Selected Image Copied to Clipboard", True)
            Else
               EchoString(ActEdt, "DS> Error Copying Image to Clipboard !!!", True)
            End If
            Trans.Commit()
         End Using
      End If
   End Sub

   ''' <summary>
   ''' Saves the clipboard image to a file the user names, then attaches that file as a new image at
   ''' a picked lower-left point.
   ''' </summary>
   Public Sub ClipPaste()
      SetCommandHelp(ActEdt(), "")
      If Clipboard.ContainsImage Then
         Using SavFil As New SaveFileDialog
            SavFil.Filter = "All Supported Formats|*.bmp;*.gif;*.jpg;*.png;*.tif|Windows Bitmap (*.bmp)|*.bmp|CompuServe Gif (*.gif)|*.gif|Joint Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|Tagged Image File (*.tif)|*.tif"
            SavFil.Title = "Save Image File"
            If SavFil.ShowDialog = DialogResult.OK Then
               Dim InsOpt As New PromptPointOptions(vbCrLf & "DS> Insertion Point (Lower Left):")
               Dim InsRes As PromptPointResult = ActEdt.GetPoint(InsOpt)
               If InsRes.Status = PromptStatus.OK Then
                  Dim ClpFil As String = SavFil.FileName
                  ' The current DIMSCALE value is passed as the insert scale, so the pasted image
                  ' follows the drawing's dimension scale.
                  Dim ImgSca As Double = CType(Bricscad.ApplicationServices.Application.GetSystemVariable("DIMSCALE"), Double)
                  Using UseBmp As Bitmap = CType(Clipboard.GetImage, Bitmap)
                     ' The file is written before the transaction because ImageLoad reads it from
                     ' disk. FormatByExt picks the encoder from the chosen extension.
                     UseBmp.Save(SavFil.FileName, FormatByExt(Path.GetExtension(ClpFil)))
                     Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                        Dim ModRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
                        Dim ImgDef As RasterImageDef = ImageLoad(ActDbs, ClpFil)
                        Dim ImgRef As RasterImage = SupGenBlockRec.AddImage(ModRec, ImgDef, InsRes.Value, ImgSca)
                        Trans.Commit()
                     End Using
                     EchoString(ActEdt, "DS> Image placed at default value, adjust as needed.", True)
                  End Using
               End If
            End If
         End Using
      Else
         EchoString(ActEdt, "DS> Clipboard Does Not Appear to Contain an Image !!!", True)
      End If
   End Sub

   ''' <summary>
   ''' Replaces the pixels of the chosen image's definition with the clipboard bitmap. Every
   ''' reference that shares that definition shows the new content.
   ''' </summary>
   Public Sub ClipUpdate()
      SetCommandHelp(ActEdt(), "")
      If Clipboard.ContainsImage Then
         Dim ImgOid As ObjectId = GetOrSelectImage()
         If ImgOid.IsValid Then
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
               Dim ImgRef As RasterImage = CType(ImgOid.GetObject(OpenMode.ForRead), RasterImage)
               Dim ImgDef As RasterImageDef = CType(ImgRef.ImageDefId.GetObject(OpenMode.ForRead), RasterImageDef)
               SetBitmap(ImgDef, CType(Clipboard.GetImage, Bitmap))
               Trans.Commit()
            End Using
            EchoString(ActEdt, "DS> Existing Raster Definition Updated.", True)
         End If
      Else
         EchoString(ActEdt, "DS> Clipboard Does Not Appear to Contain an Image !!!", True)
      End If
   End Sub

#End If
   ''' <summary>
   ''' Draws selected objects into the chosen image's pixels, optionally erasing them afterwards.
   ''' The selection prompt offers COlor and DElete keywords. Both are handled by restarting the
   ''' prompt, and the last settings are saved to the registry.
   ''' </summary>
   Public Sub DrawObjects()
      SetCommandHelp(ActEdt(), "")
      Dim ImgOid As ObjectId = GetOrSelectImage()
      If ImgOid.IsValid Then
         ' Defaults are Delete on and colour "Object" when nothing has been stored yet.
         Dim DelObj As Boolean = CType(RegGetValue("ZalvaVio", "AppGenSet", "DelObj", True), Boolean)
         Dim DrwCol As String = CStr(RegGetValue("ZalvaVio", "AppGenSet", "DrwCol", "Object"))
         Dim UsrCan As Boolean = False
         ' Each pass shows the current settings and asks again. A keyword changes a setting and
         ' loops. A completed or cancelled selection sets UsrCan and ends the loop.
         While Not UsrCan
            Dim MsgStr As String = "DS> "
            MsgStr &= "Color:" & DrwCol & ",  "
            MsgStr &= "Delete:" & DelObj.ToString
            EchoString(ActEdt, MsgStr, True)
            Try
               Dim SelOpt As New PromptSelectionOptions
               SelOpt.Keywords.Add("COlor")
               SelOpt.Keywords.Add("DElete")
               SelOpt.MessageForAdding = vbLf & "DS> Select Objects or " & SelOpt.Keywords.GetDisplayString(True)
               SelOpt.MessageForRemoval = vbLf & "DS> Remove Objects or " & SelOpt.Keywords.GetDisplayString(True)
               ' PromptKeywordInput throws on any keyword typed at the selection prompt. The
               ' selection call therefore exits through the inner Catch instead of returning.
               AddHandler SelOpt.KeywordInput, AddressOf PromptKeywordInput
               Try
                  Dim SelRes As PromptSelectionResult = ActEdt.GetSelection(SelOpt)
                  If SelRes.Status = PromptStatus.OK Then
                     Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                        Using EdtObj As New ImgEditorObj(ImgOid)
                           If EdtObj.IsValid Then
                              ' Only the first letter of the colour setting is passed: "B", "O" or
                              ' "W".
                              EdtObj.DrawObjects(New List(Of ObjectId)(SelRes.Value.GetObjectIds), DrwCol.Substring(0, 1))
                              EdtObj.Save()
                           End If
                        End Using
                        ' Erasing happens after the image has been saved, in the same transaction.
                        ' If the drawing step fails, the objects are not erased.
                        If DelObj Then
                           Dim EntOid As ObjectId
                           For Each EntOid In SelRes.Value.GetObjectIds
                              Dim Ent As Entity = CType(EntOid.GetObject(OpenMode.ForWrite), Entity)
                              Ent.Erase()
                           Next
                        End If
                        Trans.Commit()
                     End Using
                  End If
                  ' This is reached after either a successful or a cancelled selection, so both
                  ' end the loop.
                  UsrCan = True
               Catch Excep As Exception
                  ' A Teigha exception with status OK is the keyword signal raised by
                  ' PromptKeywordInput. Its Message carries the typed keyword.
                  If TypeOf Excep Is Teigha.Runtime.Exception AndAlso CType(Excep, Teigha.Runtime.Exception).ErrorStatus = Teigha.Runtime.ErrorStatus.OK Then
                     Dim ChkStr As String = Excep.Message
                     ' The tests use EndsWith with upper-case keyword text, so text before the
                     ' keyword is tolerated but the letter case must match.
                     If ChkStr.EndsWith("COLOR") Then
                        Dim ColOpt As New PromptKeywordOptions(vbCrLf & "DS> Draw Color:")
                        ColOpt.Keywords.Add("Black")
                        ColOpt.Keywords.Add("Object")
                        ColOpt.Keywords.Add("White")
                        ' The current colour is the default. Answers with status OK or Keyword
                        ' replace DrwCol, and any other status leaves it unchanged.
                        ColOpt.Keywords.Default = DrwCol
                        ColOpt.AllowNone = True
                        Dim DrwRes As PromptResult = ActEdt.GetKeywords(ColOpt)
                        If DrwRes.Status = PromptStatus.OK Or DrwRes.Status = PromptStatus.Keyword Then
                           DrwCol = DrwRes.StringResult
                        End If
                     ElseIf ChkStr.EndsWith("DELETE") Then
                        ' DELETE flips the setting at once, without a further prompt, and the loop
                        ' shows the new value.
                        DelObj = Not DelObj
                     End If
                  Else
                     ' Any exception that is not the keyword signal is shown and ends the
                     ' command's loop.
                     MsgBox(Excep.Message)
                     UsrCan = True
                  End If
               End Try
               RemoveHandler SelOpt.KeywordInput, AddressOf PromptKeywordInput
            Catch Excep As Exception
               MsgBox(Excep.Message)
            End Try
         End While
         ' Both settings are written back after the loop, including changes made by keywords in a
         ' run that then ended with a cancel.
         RegPutValue("ZalvaVio", "AppGenSet", "DelObj", DelObj)
         RegPutValue("ZalvaVio", "AppGenSet", "DrwCol", DrwCol)
      End If
   End Sub
#If False Then ' 009's copy holds these

   ''' <summary>
   ''' Saves a windowed region of the chosen image as a new file beside the original and inserts it
   ''' as a new image that covers the same window.
   ''' </summary>
   Public Sub Extract()
      Dim ImgOid As ObjectId = GetOrSelectImage()
      If ImgOid.IsValid Then
         Dim Opt As New PromptPointOptions(vbCrLf & "DS> First Corner): ")
         Dim Res As PromptPointResult = ActEdt.GetPoint(Opt)
         If Res.Status = PromptStatus.OK Then
            Dim CornerOpt As New PromptCornerOptions(vbCrLf & "DS> Other Corner): ", Res.Value)
            Dim CornerRes As PromptPointResult = ActEdt.GetCorner(CornerOpt)
            If CornerRes.Status = PromptStatus.OK Then
               Dim Ext As New Extents3d
               Ext.AddPoint(Res.Value)
               Ext.AddPoint(CornerRes.Value)
               Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                  Dim ModRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
                  Dim ImgRef As RasterImage = CType(ImgOid.GetObject(OpenMode.ForRead), RasterImage)
                  Dim ImgDef As RasterImageDef = CType(ImgRef.ImageDefId.GetObject(OpenMode.ForRead), RasterImageDef)
                  Dim BegPix As Point = SupGenRasterRef.PixelCoord(ImgRef, New Point3d(Ext.MinPoint.X, Ext.MaxPoint.Y, 0))
                  Dim EndPix As Point = SupGenRasterRef.PixelCoord(ImgRef, New Point3d(Ext.MaxPoint.X, Ext.MinPoint.Y, 0))
                  Dim NewPth, OutNam As String
                  OutNam = ImgDef.ActiveFileName
                  ' The new file has the original name plus a space, a DateTimeKey value and the
                  ' same extension. For example, a file named site.jpg in a folder becomes "site
                  ' <key>.jpg" in that folder.
                  NewPth = Path.GetDirectoryName(OutNam) & "\" & Path.GetFileNameWithoutExtension(OutNam)
                  NewPth &= " " & SupGenDateTime.DateTimeKey(Nothing) & Path.GetExtension(OutNam)
                  SaveRegion(ImgRef, Ext, NewPth, True)
                  Dim NewDef As RasterImageDef = ImageLoad(ActDbs, NewPth)
                  ' The new image is placed at the window's lower-left corner and sized to the
                  ' window's width and height, so it lies over the region it came from.
                  Dim NewRef As RasterImage = SupGenBlockRec.AddImage(ModRec, NewDef, LowerLeft(Ext), Width(Ext), Height(Ext))
                  Trans.Commit()
               End Using
            End If
         End If
      End If
   End Sub

   ''' <summary>
   ''' Brings every object that overlaps any selected image above the images in draw order, without
   ''' moving the images.
   ''' </summary>
   Public Sub FloatGeo()
      If HasImages(ActEdt()) Then
         SetCommandHelp(ActEdt(), "")
         Dim TypVal As New List(Of TypedValue)
         TypVal.Add(New TypedValue(DxfCode.Start, "IMAGE"))
         EchoString(ActEdt, "DS> Select Images to Float Geometry ...", True)
         Dim Fltr As New SelectionFilter(TypVal.ToArray)
         Dim Res As PromptSelectionResult = ActEdt.GetSelection(Fltr)
         If Res.Status = PromptStatus.OK Then
            Dim ImgOidLst As New List(Of ObjectId)
            ' The overlapping ids from all images are gathered first, with duplicates and the
            ' image itself excluded, and then moved in one MoveToTop call.
            Dim ImgOidSet As New List(Of ObjectId)(Res.Value.GetObjectIds)
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
               Dim ModRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
               Dim DwgOrd As DrawOrderTable = CType(Trans.GetObject(ModRec.DrawOrderTableId, OpenMode.ForWrite), DrawOrderTable)
               Dim ImgOidUse As ObjectId
               Dim ImgRef As RasterImage
               For Each ImgOidUse In ImgOidSet
                  ImgRef = CType(ImgOidUse.GetObject(OpenMode.ForRead), RasterImage)
                  Dim Cnrs As List(Of Point3d) = SupGenRasterRef.Corners(ImgRef)
                  Dim TypValLoc As New List(Of TypedValue)
                  TypValLoc.Add(New TypedValue(DxfCode.Start, "*"))
                  Dim FltrLoc As New SelectionFilter(TypValLoc.ToArray)
                  Dim ResLoc As PromptSelectionResult =
                      ActEdt.SelectCrossingPolygon(SupGenPntCollection.ToCollection(Cnrs), FltrLoc)
                  If ResLoc.Status = PromptStatus.OK Then
                     Dim ImgOidLoc As ObjectId
                     For Each ImgOidLoc In ResLoc.Value.GetObjectIds
                        If Not ImgOidLoc.Equals(ImgOidUse) Then SupGenObjectId.CheckAdd(ImgOidLst, ImgOidLoc)
                     Next
                  End If
               Next
               If ImgOidLst.Count > 0 Then DwgOrd.MoveToTop(SupGenObjectId.ToCollection(ImgOidLst))
               Trans.Commit()
            End Using
         End If
      Else
         EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      End If
   End Sub

   ''' <summary>
   ''' Places an MText label at the centre of each selected image, showing the reference name,
   ''' folder, file name and pixel size.
   ''' </summary>
   Public Sub InfoLabel()
      If HasImages(ActEdt()) Then
         SetCommandHelp(ActEdt(), "")
         Dim TypVal As New List(Of TypedValue)
         TypVal.Add(New TypedValue(DxfCode.Start, "IMAGE"))
         ActEdt.WriteMessage(vbLf & "DS> Select Images to Process ...")
         Dim Fltr As New SelectionFilter(TypVal.ToArray)
         Dim Res As PromptSelectionResult = ActEdt.GetSelection(Fltr)
         If Res.Status = PromptStatus.OK Then
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
               Dim ModRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
               Dim ImgOid As ObjectId
               For Each ImgOid In Res.Value.GetObjectIds
                  Dim ImgRef As RasterImage = CType(ImgOid.GetObject(OpenMode.ForRead), RasterImage)
                  Dim ImgDef As RasterImageDef = CType(ImgRef.ImageDefId().GetObject(OpenMode.ForWrite), RasterImageDef)
                  Dim InfLbl As String = ImgRef.Name
                  ' Backslashes are doubled because MText treats a backslash as the start of a
                  ' format code. "\P" is MText's paragraph break, which puts each item on its own
                  ' line.
                  InfLbl &= "\P" & Path.GetDirectoryName(ImgDef.ActiveFileName).Replace("\", "\\")
                  InfLbl &= "\P" & Path.GetFileName(ImgDef.ActiveFileName)
                  InfLbl &= "\P" & ImgRef.ImageWidth & "x" & ImgRef.ImageHeight
                  Dim MTxRef As New MText
                  With MTxRef
                     .SetDatabaseDefaults()
                     .Attachment = AttachmentPoint.MiddleCenter
                     ' The location is the centroid of the four image corners with middle-centre
                     ' attachment, so the label is centred on the image even when the image is
                     ' rotated.
                     .Location = SupGenPoint3d.Centroid(SupGenRasterRef.Corners(ImgRef), SupGenPoint3d.CentroidMethod.Standard)
                     .Contents = InfLbl
                  End With
                  ModRec.AppendEntity(MTxRef)
                  Trans.AddNewlyCreatedDBObject(MTxRef, True)
               Next
               Trans.Commit()
            End Using
         End If
      Else
         EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      End If
   End Sub

   ''' <summary>
   ''' Lists the selected images in a grid with name, folder, file, pixel width and height, and
   ''' colour depth, sorted by name.
   ''' </summary>
   Public Sub InfoList()
      SetCommandHelp(ActEdt(), "")
      Dim TypVal As New List(Of TypedValue)
      TypVal.Add(New TypedValue(DxfCode.Start, "IMAGE"))
      ActEdt.WriteMessage(vbLf & "DS> Select Images to Process ...")
      Dim Fltr As New SelectionFilter(TypVal.ToArray)
      Dim Res As PromptSelectionResult = ActEdt.GetSelection(Fltr)
      If Res.Status = PromptStatus.OK Then
         Using InfGrd As New DataGridView
            ' Turning off the new-row placeholder keeps the grid to exactly one row per image.
            ' Rows.Add returns the index that the cell writes use.
            InfGrd.AllowUserToAddRows = False
            InfGrd.RowHeadersVisible = False
            InfGrd.Columns.Add("C0", "Name")
            InfGrd.Columns.Add("C1", "Path")
            InfGrd.Columns.Add("C2", "File")
            InfGrd.Columns.Add("C3", "Width")
            InfGrd.Columns.Add("C4", "Height")
            InfGrd.Columns.Add("C5", "Color")
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
               Dim ModRec As BlockTableRecord = ModelSpace(ActDbs, OpenMode.ForWrite)
               Dim ImgOid As ObjectId
               Dim RowInd As Integer
               For Each ImgOid In Res.Value.GetObjectIds
                  Dim ImgRef As RasterImage = CType(ImgOid.GetObject(OpenMode.ForRead), RasterImage)
                  Dim ImgDef As RasterImageDef = CType(ImgRef.ImageDefId().GetObject(OpenMode.ForWrite), RasterImageDef)
                  RowInd = InfGrd.Rows.Add
                  InfGrd.Item(0, RowInd).Value = ImgRef.Name
                  InfGrd.Item(1, RowInd).Value = Path.GetDirectoryName(ImgDef.ActiveFileName)
                  InfGrd.Item(2, RowInd).Value = Path.GetFileName(ImgDef.ActiveFileName)
                  ' Width and Height come from the definition's Size, the image's pixel
                  ' dimensions.
                  InfGrd.Item(3, RowInd).Value = ImgDef.Size.X
                  InfGrd.Item(4, RowInd).Value = ImgDef.Size.Y
                  InfGrd.Item(5, RowInd).Value = ImgDef.ColorDepth & "bpp"
               Next
               Trans.Commit()
            End Using
            ' Column 0 is sorted ascending ("A") before the grid is shown through PromptOutput.
            SupGenDataGrid.Sort(InfGrd, 0, "A")
            SupGenDataGrid.PromptOutput(InfGrd)
         End Using
      End If
   End Sub

   ''' <summary>
   ''' Opens the picked image's file in the editor program registered for its file type. It does
   ''' nothing when the file does not exist on disk.
   ''' </summary>
   Public Sub LaunchEditor()
      If HasImages(ActEdt()) Then
         Dim UsrOpt As New PromptEntityOptions(vbCrLf & "DS> Select Image Object:")
         UsrOpt.SetRejectMessage(vbCrLf & "Select only IMAGE objects !!!")
         UsrOpt.AddAllowedClass(GetType(RasterImage), True)
         Dim UsrRes As PromptEntityResult = ActEdt.GetEntity(UsrOpt)
         If UsrRes.Status = PromptStatus.OK Then
            Dim ActDoc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            Dim ActDbs As Database = ActDoc.Database
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
               Dim ImgRef As RasterImage = CType(Trans.GetObject(UsrRes.ObjectId, OpenMode.ForRead), RasterImage)
               ' The definition is opened with openErased set to True, so an erased definition
               ' still yields its file name.
               Dim ImgDef As RasterImageDef = CType(Trans.GetObject(ImgRef.ImageDefId, OpenMode.ForRead, True), RasterImageDef)
               Dim ImaFil As String = ImgDef.ActiveFileName
               If File.Exists(ImaFil) Then
                  ' The extension is passed without its dot because ApplicationForExtension adds
                  ' the dot itself.
                  Dim ImaExt As String = System.IO.Path.GetExtension(ImaFil).Replace(".", "")
                  Dim UseApp As String = ApplicationForExtension(ImaExt)
                  If IsValid(UseApp) Then
                     Using Edr As New Process
                        With Edr
                           ' The file path is quoted so that a path containing spaces reaches the
                           ' editor as one argument.
                           .StartInfo.Arguments = InQuotes(ImaFil, """")
                           .StartInfo.FileName = UseApp
                           .Start()
                        End With
                     End Using
                  Else
                     EchoString(ActEdt, "DS> No Editor Application Defined For [" & ImaExt.ToUpper & "] Extension !!!", True)
                  End If
               End If
            End Using
         End If
      Else
         EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      End If
   End Sub

   ''' <summary>
   ''' Writes a PDF with one page per selected image, each image scaled to fit its page.
   ''' </summary>
   Public Sub PdfExport()
      SetCommandHelp(ActEdt(), "")
      ActEdt.WriteMessage(vbLf & "DS> Select Image Tiles ...")
      Dim TypVal As New List(Of TypedValue)
      TypVal.Add(New TypedValue(DxfCode.Start, "IMAGE"))
      Dim Fltr As New SelectionFilter(TypVal.ToArray)
      Dim Res As PromptSelectionResult = ActEdt.GetSelection(Fltr)
      If Res.Status = PromptStatus.OK Then
         Using SavFil As New SaveFileDialog
            SavFil.Filter = "Portable Document Files (*.pdf)|*.pdf"
            SavFil.Title = "Specify Document File"
            If SavFil.ShowDialog = DialogResult.OK Then
               Dim PdfDoc As O2S.Components.PDF4NET.PDFDocument =
                   New O2S.Components.PDF4NET.PDFDocument With {.SerialNumber = My.Resources.PdfNetSer}
               Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                  Dim ImgOid As ObjectId
                  Dim ImgRef As RasterImage
                  Dim ImgDef As RasterImageDef
                  For Each ImgOid In Res.Value.GetObjectIds
                     ImgRef = CType(ImgOid.GetObject(OpenMode.ForRead), RasterImage)
                     ImgDef = CType(ImgRef.ImageDefId().GetObject(OpenMode.ForRead), RasterImageDef)
                     Dim PdfPge As O2S.Components.PDF4NET.PDFPage = PdfDoc.AddPage
                     Dim PdfImg As New O2S.Components.PDF4NET.Graphics.Shapes.PDFImage(ImgDef.ActiveFileName)
                     ' Each image fills the page from the origin while keeping its aspect ratio
                     ' inside the page bounds, so nothing is cropped.
                     PdfPge.Canvas.DrawImage(PdfImg, 0.0, 0.0, PdfPge.Width, PdfPge.Height, 0.0, O2S.Components.PDF4NET.Graphics.Shapes.PDFKeepAspectRatio.Inside)
                  Next
                  Trans.Commit()
               End Using
               ' The document is saved once, after every page has been added and the transaction
               ' has ended.
               PdfDoc.Save(SavFil.FileName)
            End If
         End Using
      End If
   End Sub

   ''' <summary>
   ''' Builds a PDF either from a set of image files or from every frame of one multi-page TIFF,
   ''' then opens the result.
   ''' </summary>
   Public Sub PdfTools()
      SetCommandHelp(ActEdt(), "")
      ShowTextScreen(ActEdt)
      EchoString(ActEdt, "1. Image Files to Pdf File", True)
      EchoString(ActEdt, "2. Multi Page Tiff to Pdf File", True)
      Dim TypOpt As New PromptIntegerOptions(vbCrLf & "DS> Option Number:")
      Dim TypRes As PromptIntegerResult = ActEdt.GetInteger(TypOpt)
      If TypRes.Status = PromptStatus.OK Then
         ' Option numbers other than 1 and 2 match no case and end the command without output.
         Select Case TypRes.Value
            Case 1
               Using FilOpn As New OpenFileDialog
                  FilOpn.Filter = ImageFilters()
                  FilOpn.Multiselect = True
                  FilOpn.Title = "Select Image Files"
                  If FilOpn.ShowDialog = DialogResult.OK Then
                     Using FilSav As New SaveFileDialog
                        FilSav.Filter = "Portable Document Files (*.pdf)|*.pdf"
                        FilSav.Title = "Specify Document File"
                        If FilSav.ShowDialog = DialogResult.OK Then
                           Dim StdNow As DateTime = Now
                           EchoString(ActEdt, "DS> Building PDF File ... ", False)
                           SupGenSystem.DoEvents()
                           Dim PdfDoc As O2S.Components.PDF4NET.PDFDocument = New O2S.Components.PDF4NET.PDFDocument With {.SerialNumber = My.Resources.PdfNetSer}
                           Dim ImgFil As String
                           For Each ImgFil In FilOpn.FileNames
                              Dim PdfPge As O2S.Components.PDF4NET.PDFPage = PdfDoc.AddPage
                              ' Pages are added in the order the dialog returns the file names.
                              ' Each image is drawn straight from its path.
                              PdfPge.Canvas.DrawImage(ImgFil, 0.0, 0.0, PdfPge.Width, PdfPge.Height, 0.0, O2S.Components.PDF4NET.Graphics.Shapes.PDFKeepAspectRatio.Inside)
                           Next ImgFil
                           PdfDoc.Save(FilSav.FileName)
                           EchoString(ActEdt, "DS> Building PDF File ... " & Now.Subtract(StdNow).TotalSeconds.ToString("0.0000 Seconds"), True)
                           SupGenSystem.DoEvents()
                           Process.Start(FilSav.FileName)
                        End If
                     End Using
                  End If
               End Using
            Case 2
               Using Dlg1 As New OpenFileDialog
                  Dlg1.Filter = "MultiPage TIF Images (*.tif)|*.tif"
                  Dlg1.Title = "Select Image File"
                  If Dlg1.ShowDialog() = DialogResult.OK Then
                     Using Dlg2 As New SaveFileDialog
                        Dlg2.Filter = "Portable Document Files (*.pdf)|*.pdf"
                        Dlg2.Title = "Specify Document File"
                        Dlg2.FileName = Path.ChangeExtension(Dlg1.FileName, ".pdf")
                        If Dlg2.ShowDialog = DialogResult.OK Then
                           Dim StdNow As DateTime = Now
                           EchoString(ActEdt, "DS> Building PDF File ... ", False)
                           SupGenSystem.DoEvents()
                           ' The frame count is taken along the bitmap's first frame dimension.
                           ' Each frame becomes one page, selected by index when the PDF image is
                           ' built.
                           Dim TifBmp As Bitmap = New Bitmap(Dlg1.FileName)
                           Dim FrmDim As FrameDimension = New FrameDimension(TifBmp.FrameDimensionsList(0))
                           Dim FrmCnt As Integer = TifBmp.GetFrameCount(FrmDim)
                           Dim PdfDoc As O2S.Components.PDF4NET.PDFDocument = New O2S.Components.PDF4NET.PDFDocument With {.SerialNumber = My.Resources.PdfNetSer}
                           For FrmInd As Integer = 0 To FrmCnt - 1
                              Dim PdfPge As O2S.Components.PDF4NET.PDFPage = PdfDoc.AddPage
                              Dim PdfImg As New O2S.Components.PDF4NET.Graphics.Shapes.PDFImage(TifBmp, FrmInd)
                              PdfPge.Canvas.DrawImage(PdfImg, 0.0, 0.0, PdfPge.Width, PdfPge.Height, 0.0, O2S.Components.PDF4NET.Graphics.Shapes.PDFKeepAspectRatio.Inside)
                           Next
                           PdfDoc.Save(Dlg2.FileName)
                           TifBmp.Dispose()
                           EchoString(ActEdt, "DS> Building PDF File ... " & Now.Subtract(StdNow).TotalSeconds.ToString("0.0000 Seconds"), True)
                           SupGenSystem.DoEvents()
                           ' Starting the PDF path opens it in whatever program Windows associates
                           ' with PDF files.
                           System.Diagnostics.Process.Start(Dlg2.FileName)
                        End If
                     End Using
                  End If
               End Using
         End Select
      End If
   End Sub

   ''' <summary>
   ''' Applies one bitmap operation to every selected image. The new result is written to a new file
   ''' and each definition is repointed to it, so the original file stays in place.
   ''' </summary>
   Public Sub Processor()
      SetCommandHelp(ActEdt(), "")
      Dim TypVal As New List(Of TypedValue)
      TypVal.Add(New TypedValue(DxfCode.Start, "IMAGE"))
      ActEdt.WriteMessage(vbLf & "DS> Select Images to Process ...")
      Dim Fltr As New SelectionFilter(TypVal.ToArray)
      Dim Res As PromptSelectionResult = ActEdt.GetSelection(Fltr)
      If Res.Status = PromptStatus.OK Then
         Dim ImgOidLst As New List(Of ObjectId)(Res.Value.GetObjectIds)
         Dim PriOpt As New PromptKeywordOptions(vbCrLf & "DS> Primary Option:")
         PriOpt.Keywords.Add("Color")
         PriOpt.Keywords.Add("Extents")
         PriOpt.Keywords.Add("Other")
         ' The primary choice and each sub-choice default to their last stored value and are
         ' stored again once chosen.
         PriOpt.Keywords.Default = CStr(RegGetValue("ZalvaVio", "RasMulPrc", "PriOpt", "Color"))
         Dim PriRes As PromptResult = ActEdt.GetKeywords(PriOpt)
         ' Both OK and Keyword count as an answer. Keyword is what is returned when a keyword is
         ' typed.
         If PriRes.Status = PromptStatus.OK Or PriRes.Status = PromptStatus.Keyword Then
            Dim ProOpt As String = ""
            Dim StdNow As DateTime = Now
            EchoString(ActEdt, "DS> Applying Process ... ", False)
            SupGenSystem.DoEvents()
            RegPutValue("ZalvaVio", "RasMulPrc", "PriOpt", PriRes.StringResult)
            Select Case PriRes.StringResult
               Case "Color"
                  Dim ColOpt As New PromptKeywordOptions(vbCrLf & "DS> Color Option:")
                  ColOpt.Keywords.Add("Grayscale")
                  ColOpt.Keywords.Add("Mono")
                  ColOpt.Keywords.Add("Negative")
                  ColOpt.Keywords.Add("Sepia")
                  ColOpt.Keywords.Add("Transparent")
                  ColOpt.Keywords.Default = CStr(RegGetValue("ZalvaVio", "RasMulPrc", "ColOpt", "Grayscale"))
                  Dim ColRes As PromptResult = ActEdt.GetKeywords(ColOpt)
                  If ColRes.Status = PromptStatus.OK Or ColRes.Status = PromptStatus.Keyword Then
                     ProOpt = ColRes.StringResult
                     RegPutValue("ZalvaVio", "RasMulPrc", "ColOpt", ColRes.StringResult)
                  End If
               Case "Extents"
                  Dim ExtOpt As New PromptKeywordOptions(vbCrLf & "DS> Extents Option:")
                  ExtOpt.Keywords.Add("Autocrop")
                  ExtOpt.Keywords.Add("Horizontal")
                  ExtOpt.Keywords.Add("Vertical")
                  ExtOpt.Keywords.Default = CStr(RegGetValue("ZalvaVio", "RasMulPrc", "ExtOpt", "Autocrop"))
                  Dim ExtRes As PromptResult = ActEdt.GetKeywords(ExtOpt)
                  If ExtRes.Status = PromptStatus.OK Or ExtRes.Status = PromptStatus.Keyword Then
                     RegPutValue("ZalvaVio", "RasMulPrc", "ExtOpt", ExtRes.StringResult)
                     ProOpt = ExtRes.StringResult
                  End If
               Case "Other"
                  Dim OthOpt As New PromptKeywordOptions(vbCrLf & "DS> Other Option:")
                  OthOpt.Keywords.Add("Edges")
                  OthOpt.Keywords.Default = CStr(RegGetValue("ZalvaVio", "RasMulPrc", "OthOpt", "Edges"))
                  Dim OthRes As PromptResult = ActEdt.GetKeywords(OthOpt)
                  If OthRes.Status = PromptStatus.OK Or OthRes.Status = PromptStatus.Keyword Then
                     RegPutValue("ZalvaVio", "RasMulPrc", "OthOpt", OthRes.StringResult)
                     ProOpt = OthRes.StringResult
                  End If
            End Select
            ' ProOpt stays empty when the sub-option prompt is cancelled. No image is touched, but
            ' the timing message is still echoed.
            If ProOpt <> "" Then
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
               Dim ImgOid As ObjectId
               Dim ImgRef As RasterImage
               Dim ImgDef As RasterImageDef
               Dim UseBmp As Bitmap
               Dim OutNam As String
               ' The progress bar is sized to the number of selected images and advanced once per
               ' image.
               ProgressInit(ActEdt, "Processing:", ImgOidLst.Count)
               For Each ImgOid In Res.Value.GetObjectIds
                  ImgRef = CType(ImgOid.GetObject(OpenMode.ForRead), RasterImage)
                  ImgDef = CType(ImgRef.ImageDefId().GetObject(OpenMode.ForWrite), RasterImageDef)
                  UseBmp = GetBitmap(ImgDef)
                  Select Case ProOpt
                     Case "Autocrop"
                        AutoCrop(UseBmp)
                     Case "Edges"
                        EdgeDetect(UseBmp)
                     Case "Grayscale"
                        GrayScale(UseBmp)
                     Case "Horizontal"
                        ' Horizontal mirrors the image left to right. Vertical uses
                        ' Rotate180FlipX, which gives the same result as a top-to-bottom flip.
                        UseBmp.RotateFlip(RotateFlipType.RotateNoneFlipX)
                     Case "Mono"
                        ' 0.5 is the threshold passed to BlackWhite, the point at which a pixel is
                        ' sent to black or to white.
                        BlackWhite(UseBmp, 0.5)
                     Case "Negative"
                        Negative(UseBmp)
                     Case "Sepia"
                        SepiaTone(UseBmp)
                     Case "Transparent"
                        Transparent(UseBmp)
                     Case "Vertical"
                        UseBmp.RotateFlip(RotateFlipType.Rotate180FlipX)
                  End Select
                  ' The current file name and the new one are both recorded under the definition's
                  ' id before the new file is written. SetBitmap then points the definition at the
                  ' new file.
                  PostImageUpdate(ImgDef.ObjectId, ImgDef.ActiveFileName)
                  OutNam = NewImageName(ImgDef.ActiveFileName)
                  PostImageUpdate(ImgDef.ObjectId, OutNam)
                  SaveByStream(UseBmp, OutNam)
                  SetBitmap(ImgDef, OutNam)
                  UseBmp.Dispose()
                  ProgressBump(ActEdt)
               Next
               ProgressStop(ActEdt)
               Trans.Commit()
            End Using
            End If
            EchoString(ActEdt, "DS> Applying Process ... " & Now.Subtract(StdNow).TotalSeconds.ToString("0.00 Seconds"), True)
            SupGenSystem.DoEvents()
         End If
      End If
   End Sub

   ''' <summary>
   ''' Lets the user choose image definitions to remove. Every reference to a chosen definition is
   ''' erased, along with references that have no definition at all, and then the chosen definitions
   ''' themselves are erased.
   ''' </summary>
   Public Sub PurgeByDefs()
      SetCommandHelp(ActEdt(), "")
      Dim RasDic As New Dictionary(Of String, String)
      Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
         Dim RasOid As ObjectId
         RasOid = RasterImageDef.GetImageDictionary(ActDbs)
         If RasOid.IsValid Then
            Dim RasDwg As DBDictionary = CType(RasOid.GetObject(OpenMode.ForRead), DBDictionary)
            For Each DicEnt As System.Collections.DictionaryEntry In RasDwg
               Dim RasDef As RasterImageDef =
                   CType(DicEnt.Value.GetObject(OpenMode.ForRead), RasterImageDef)
               ' Each dictionary key is shown next to its file path in the picker.
               RasDic.Add(DicEnt.Key, RasDef.ActiveFileName)
            Next
            Dim DrpLst As New List(Of ObjectId)
            If RasDic.Count > 0 Then
               Dim DrpStr As String = GenSelectMod.SelectItem("Raster Definitions", RasDic, True)
               If IsValid(DrpStr) Then
                  ' The picker returns the chosen keys joined by "¦". Each key is looked up in the
                  ' image dictionary to get the definition id.
                  Dim DrpAry As New List(Of String)(DrpStr.Split(CChar("¦")))
                  Dim DrwLyr As String
                  For Each DrwLyr In DrpAry
                     Dim RasOidLoc As ObjectId = CType(RasDwg(DrwLyr), ObjectId)
                     DrpLst.Add(RasOidLoc)
                  Next
               End If
            End If
            Dim ModRec As BlockTableRecord
            Dim BlkTab As BlockTable = CType(ActDbs.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)
            Dim BlkOid As ObjectId
            Dim EntOid As ObjectId
            Dim DrwEnt As Entity
            Dim ImgRef As RasterImage
            Dim ImgDef As RasterImageDef
            Dim RefCnt As Integer
            Dim OrpCnt As Integer
            ' Every block table record is scanned, not only model space, so references in layouts
            ' and block definitions are removed too.
            For Each BlkOid In BlkTab
               ModRec = CType(Trans.GetObject(BlkOid, OpenMode.ForRead), BlockTableRecord)
               For Each EntOid In ModRec
                  DrwEnt = CType(Trans.GetObject(EntOid, OpenMode.ForRead), Entity)
                  If TypeOf (DrwEnt) Is RasterImage Then
                     ImgRef = CType(DrwEnt, RasterImage)
                     ' A reference with a null definition id is an orphan and is always removed,
                     ' even when no definition was chosen.
                     If ImgRef.ImageDefId.IsNull Then
                        ImgRef.UpgradeOpen()
                        ImgRef.Erase()
                        OrpCnt += 1
                     ElseIf DrpLst.Contains(ImgRef.ImageDefId) Then
                        ImgRef.UpgradeOpen()
                        ImgRef.Erase()
                        RefCnt += 1
                     End If
                  End If
               Next
            Next
            ' Definitions are erased only after their references, so no remaining reference points
            ' at an erased definition.
            For Each DrpOid As ObjectId In DrpLst
               ImgDef = CType(DrpOid.GetObject(OpenMode.ForWrite), RasterImageDef)
               ImgDef.Erase()
            Next
            EchoString(ActEdt, "DS> Total of (" & RefCnt & ") Referenced, (" & OrpCnt & ") Orphaned Images Removed", True)
         Else
            EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
         End If
         Trans.Commit()
      End Using
   End Sub

   ''' <summary>
   ''' Unloads and reloads every image definition in the active drawing so each one re-reads its
   ''' file from disk.
   ''' </summary>
   Public Sub ReloadAll()
      Dim ActDoc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
      Dim ActDbs As Database = ActDoc.Database
      Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
         ' The document lock is held while the definitions are opened for write.
         Using DocLck As DocumentLock = ActDoc.LockDocument()
            Dim RasOid As ObjectId = RasterImageDef.GetImageDictionary(ActDbs)
            If RasOid.IsValid Then
            Dim RasDwg As DBDictionary =
                CType(RasOid.GetObject(OpenMode.ForRead), DBDictionary)
            For Each DicEnt As System.Collections.DictionaryEntry In RasDwg
               Dim DefOid As ObjectId = CType(DicEnt.Value, ObjectId)
               Dim RasDef As RasterImageDef =
                   CType(DefOid.GetObject(OpenMode.ForWrite), RasterImageDef)
               RasDef.Unload(True)
               RasDef.Load()
            Next
            End If
         End Using
         Trans.Commit()
      End Using
   End Sub

   ''' <summary>
   ''' Scales and rotates each selected image about a chosen control point: its insertion point or
   ''' one of its four corners.
   ''' </summary>
   Public Sub ScaleRotate()
      If HasImages(ActEdt()) Then
         SetCommandHelp(ActEdt(), "")
         Dim TypVal As New List(Of TypedValue)
         TypVal.Add(New TypedValue(DxfCode.Start, "IMAGE"))
         ActEdt.WriteMessage(vbLf & "DS> Select Images to Process ...")
         Dim Fltr As New SelectionFilter(TypVal.ToArray)
         Dim Res As PromptSelectionResult = ActEdt.GetSelection(Fltr)
         If Res.Status = PromptStatus.OK Then
            Dim CtlOpt As New PromptKeywordOptions(vbCrLf & "DS> Control Point:")
            CtlOpt.Keywords.Add("Insertion")
            CtlOpt.Keywords.Add("lowerLeft")
            CtlOpt.Keywords.Add("lowerRight")
            ' The keywords mix upper and lower case. The choice is compared after ToLower, so only
            ' the spelling matters there.
            CtlOpt.Keywords.Add("Upperleft")
            CtlOpt.Keywords.Add("upperrighT")
            CtlOpt.Keywords.Default = "Insertion"
            Dim CtlRes As PromptResult = ActEdt.GetKeywords(CtlOpt)
            If CtlRes.Status = PromptStatus.OK Then
               Dim FacOpt As New PromptDoubleOptions(vbCrLf & "DS> Scale Factor:")
               FacOpt.AllowZero = False
               FacOpt.AllowNegative = False
               FacOpt.AllowNone = True
               FacOpt.DefaultValue = 1.0#
               Dim FacRes As PromptDoubleResult = ActEdt.GetDouble(FacOpt)
               If FacRes.Status = PromptStatus.OK Then
                  Dim AngOpt As New PromptDoubleOptions(vbCrLf & "DS> Rotation Angle:")
                  AngOpt.AllowNone = True
                  AngOpt.DefaultValue = 0.0#
                  Dim AngRes As PromptDoubleResult = ActEdt.GetDouble(AngOpt)
                  If AngRes.Status = PromptStatus.OK Then
                     ' When the factor is 1 and the angle is 0, nothing is changed and a message
                     ' says so.
                     If Not FacRes.Value.Equals(1.0#) OrElse Not AngRes.Value.Equals(0.0#) Then
                        Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                           Dim ImgOid As ObjectId
                           Dim ImgRef As RasterImage
                           Dim CtlPnt As Point3d
                           Dim Cnrs As List(Of Point3d)
                           For Each ImgOid In Res.Value.GetObjectIds
                              ImgRef = CType(ImgOid.GetObject(OpenMode.ForWrite), RasterImage)
                              ' The insertion position is used unless a corner keyword is chosen.
                              ' Corners index 0 to 3 are read as lower-left, upper-left,
                              ' upper-right and lower-right.
                              CtlPnt = ImgRef.Position
                              Cnrs = SupGenRasterRef.Corners(ImgRef)
                              Select Case CtlRes.StringResult.ToLower
                                 Case "lowerleft"
                                    CtlPnt = Cnrs.Item(0)
                                 Case "upperleft"
                                    CtlPnt = Cnrs.Item(1)
                                 Case "upperright"
                                    CtlPnt = Cnrs.Item(2)
                                 Case "lowerright"
                                    CtlPnt = Cnrs.Item(3)
                              End Select
                              ' A uniform scale and a rotation about the same point give the same
                              ' result in either order. Example: factor 2 about the lower-left
                              ' corner keeps that corner fixed and doubles the image away from it.
                              If Not FacRes.Value.Equals(1.0#) Then
                                 ImgRef.TransformBy(Matrix3d.Scaling(FacRes.Value, CtlPnt))
                              End If
                              If Not AngRes.Value.Equals(0.0#) Then
                                 ImgRef.TransformBy(Matrix3d.Rotation(ToRadians(AngRes.Value), New Vector3d(0, 0, 1), CtlPnt))
                              End If
                           Next ImgOid
                           Trans.Commit()
                        End Using
                     Else
                        EchoString(ActEdt, "DS> Scale = 1.0, Rotation = 0.0, Nothing To Do !!!", True)
                     End If
                  End If
               End If
            End If
         End If
      Else
         EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      End If
   End Sub

   ''' <summary>
   ''' Scales each selected image separately along its own X and Y axes, which can change its
   ''' proportions.
   ''' </summary>
   Public Sub ScaleIndependent()
      If HasImages(ActEdt()) Then
         SetCommandHelp(ActEdt(), "")
         Dim TypVal As New List(Of TypedValue)
         TypVal.Add(New TypedValue(DxfCode.Start, "IMAGE"))
         ActEdt.WriteMessage(vbLf & "DS> Select Images to Process ...")
         Dim Fltr As New SelectionFilter(TypVal.ToArray)
         Dim Res As PromptSelectionResult = ActEdt.GetSelection(Fltr)
         If Res.Status = PromptStatus.OK Then
            Dim XFcOpt As New PromptDoubleOptions(vbCrLf & "DS> X-Scale Factor:")
            XFcOpt.AllowZero = False
            XFcOpt.AllowNegative = False
            XFcOpt.AllowNone = True
            XFcOpt.DefaultValue = 1.0#
            Dim XFcRes As PromptDoubleResult = ActEdt.GetDouble(XFcOpt)
            If XFcRes.Status = PromptStatus.OK Then
               Dim YFcOpt As New PromptDoubleOptions(vbCrLf & "DS> Y-Scale Factor:")
               YFcOpt.AllowZero = False
               YFcOpt.AllowNegative = False
               YFcOpt.AllowNone = True
               YFcOpt.DefaultValue = 1.0#
               Dim YFcRes As PromptDoubleResult = ActEdt.GetDouble(YFcOpt)
               If YFcRes.Status = PromptStatus.OK Then
                  If Not XFcRes.Value.Equals(1.0#) OrElse Not YFcRes.Value.Equals(1.0#) Then
                     Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                        Dim ImgOid As ObjectId
                        Dim ImgRef As RasterImage
                        Dim XVcNew, YVcNew As Vector3d
                        For Each ImgOid In Res.Value.GetObjectIds
                           ImgRef = CType(ImgOid.GetObject(OpenMode.ForWrite), RasterImage)
                           ' The orientation axes span the image's width and height. Example:
                           ' factors 2 and 0.5 turn a 100 by 50 image into 200 by 25.
                           XVcNew = ImgRef.Orientation.Xaxis.MultiplyBy(XFcRes.Value)
                           YVcNew = ImgRef.Orientation.Yaxis.MultiplyBy(YFcRes.Value)
                           ' The origin is kept, so the image's insertion corner does not move.
                           ImgRef.Orientation = New CoordinateSystem3d(ImgRef.Orientation.Origin, XVcNew, YVcNew)
                        Next ImgOid
                        Trans.Commit()
                     End Using
                  Else
                     EchoString(ActEdt, "DS> Both Scales = 1.0, Nothing To Do !!!", True)
                  End If
               End If
            End If
         End If
      Else
         EchoString(ActEdt, "DS> Current Drawing Contains No Images !!!", True)
      End If
   End Sub

   ''' <summary>
   ''' Inserts each chosen image file at the position and size given by its world file. Images
   ''' without a world file are reported and skipped.
   ''' </summary>
   Public Sub WorldInsert()
      Dim FilOpn As New OpenFileDialog
      FilOpn.Filter = "All Supported Formats|*.bmp;*.gif;*.jpg;*.png;*.tif|Windows Bitmap (*.bmp)|*.bmp|CompuServe Gif (*.gif)|*.gif|Joint Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|LizardTech MrSID Images (*.sid)|*.sid|Tagged Image File (*.tif)|*.tif"
      FilOpn.Title = "Select Image Files"
      FilOpn.Multiselect = True
      If FilOpn.ShowDialog = DialogResult.OK Then
         ' The answer decides whether each definition stays loaded after insertion. An answer that
         ' fails IsValid ends the command before any transaction starts.
         Dim ImgLod As String = AcdApp.PmtGetKeyWord("DS> Load Image Definition (Slower) ", "Yes No", "Yes", False)
         If IsValid(ImgLod) Then
            Dim ImgCnt As Integer = 0
            Dim ActDoc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
            Dim ActDbs As Database = ActDoc.Database
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
               Dim ImgFil As String
               For Each ImgFil In FilOpn.FileNames
                  Dim ImgExt As String = Path.GetExtension(ImgFil)
                  Dim ImgPth As String = ImgFil.Replace(ImgExt, "")
                  ' The world-file extension is built from the first and last letters of a
                  ' three-letter extension plus "w". Example: ".tif" gives ".tfw" and ".jpg" gives
                  ' ".jgw". An extension shorter than four characters makes Substring throw.
                  Dim ImgWrk As String = ImgExt.Substring(0, 2) & ImgExt.Substring(3, 1)
                  Dim WldFil As String = ImgFil.Replace(ImgExt, "") & ImgWrk.ToLower & "w"
                  If File.Exists(WldFil) Then
                     ' The six lines are read in the world-file order: x pixel size, two rotation
                     ' terms, y pixel size, then the x and y of the upper-left pixel centre. Fewer
                     ' than six lines, or text that is not a number, throws outside the Try. That
                     ' ends the loop and discards the whole transaction.
                     Dim WldLst As List(Of String) = ReadWorldFile(WldFil)
                     Dim RefWid As Double = Trim(WldLst.Item(0))
                     Dim ClnRtn As Double = Trim(WldLst.Item(1))
                     Dim RowRtn As Double = Trim(WldLst.Item(2))
                     Dim RefHgt As Double = Trim(WldLst.Item(3))
                     Dim CtrX As Double = Trim(WldLst.Item(4))
                     Dim CtrY As Double = Trim(WldLst.Item(5))
                     Try
                        Dim ImgDicId As ObjectId = RasterImageDef.GetImageDictionary(ActDbs)
                        If ImgDicId.IsNull Then ImgDicId = RasterImageDef.CreateImageDictionary(ActDbs)
                        Dim ImgDicDbo As DBDictionary = CType(Trans.GetObject(ImgDicId, OpenMode.ForWrite), DBDictionary)
                        ' The definition key is the file's base name in upper case. A file whose
                        ' base name is already a key reuses that existing definition.
                        Dim ImgDefNam As String = UCase(IO.Path.GetFileNameWithoutExtension(ImgFil))
                        Dim ImgDef As RasterImageDef = Nothing
                        Dim ImgDefObj As ObjectId = ObjectId.Null
                        If ImgDicDbo.Contains(ImgDefNam) Then
                           ImgDefObj = ImgDicDbo.GetAt(ImgDefNam)
                           ImgDef = CType(Trans.GetObject(ImgDefObj, OpenMode.ForWrite), RasterImageDef)
                        Else
                           ImgDef = New RasterImageDef
                           ImgDef.SourceFileName = ImgFil
                           ' A new definition is loaded before its Size is used below to scale the
                           ' axis vectors.
                           ImgDefObj = ImgDicDbo.SetAt(ImgDefNam, ImgDef)
                           ImgDef.Load()
                           Trans.AddNewlyCreatedDBObject(ImgDef, True)
                        End If
                        Using ImgRef As New RasterImage
                           With ImgRef
                              .ImageDefId = ImgDefObj
                              ' Signs are flipped: a positive value becomes negative and any other
                              ' value becomes its absolute value. Example: the usual negative y
                              ' pixel size of -0.5 becomes 0.5, so the image's Y axis points up.
                              If RowRtn > 0 Then RowRtn = -RowRtn Else RowRtn = Math.Abs(RowRtn)
                              If RefHgt > 0 Then RefHgt = -RefHgt Else RefHgt = Math.Abs(RefHgt)
                              Dim ImgDir As New Point3d(CtrX, CtrY, 0)
                              ' UseY is passed as the X axis: pixel size times pixel count gives
                              ' the width vector. Example: 0.5 units per pixel over 2000 pixels
                              ' gives (1000,0,0).
                              Dim UseY As New Vector3d(RefWid * ImgDef.Size.X, ClnRtn * ImgDef.Size.X, 0)
                              Dim UseX As New Vector3d(RowRtn * ImgDef.Size.Y, RefHgt * ImgDef.Size.Y, 0)
                              .Orientation = New CoordinateSystem3d(ImgDir, UseY, UseX)
                              ' The vertices are reordered as indices 0, 3, 2, 1 before the corner
                              ' arithmetic below reads them by position.
                              Dim AryPnt As Point3dCollection = .GetVertices
                              Dim AryCor As Point3dCollection = New Point3dCollection
                              AryCor.Add(AryPnt.Item(0))
                              AryCor.Add(AryPnt.Item(3))
                              AryCor.Add(AryPnt.Item(2))
                              AryCor.Add(AryPnt.Item(1))
                              AryPnt.Clear()
                              For CorInd As Integer = 0 To 3
                                 AryPnt.Add(AryCor.Item(CorInd))
                              Next CorInd
#Region "Change Insertion Point From Top Left"
                              Dim AdjPnt As New Point3d
                              Dim AdjWid, AdjHgt, UseAng, BegAng As Double
                              ' AdjWid and AdjHgt are half a pixel along each axis. The point
                              ' moves half a pixel along the direction from vertex 2 to vertex 1.
                              ' It then moves along the direction from vertex 1 to vertex 0 by
                              ' twice that edge's length, less half a pixel.
                              UseAng = AngleFromX(AryPnt.Item(2), AryPnt.Item(1))
                              Dim YLenVc2d As Vector2d = New Vector2d(RefWid, ClnRtn)
                              AdjWid = YLenVc2d.Length * 0.5
                              AdjPnt = PolarPoint(AryPnt.Item(1), UseAng, AdjWid)
                              Dim BegPntUsd As New LineSegment3d(AryPnt.Item(1), AryPnt.Item(0))
                              BegAng = AngleFromX(AryPnt.Item(1), AryPnt.Item(0))
                              Dim XLenVc2d As Vector2d = New Vector2d(RefHgt, RowRtn)
                              AdjHgt = XLenVc2d.Length * 0.5
                              AdjPnt = PolarPoint(AdjPnt, BegAng, BegPntUsd.Length * 2 - AdjHgt)
#End Region
                              ' The orientation is rebuilt at the adjusted point with the same
                              ' axes, so only the position changes.
                              .Orientation = New CoordinateSystem3d(AdjPnt, UseY, UseX)
                              Dim BlkTab As BlockTable = CType(ActDbs.BlockTableId.GetObject(OpenMode.ForWrite), BlockTable)
                              Dim ModRec As BlockTableRecord = CType(Trans.GetObject(BlkTab.Item(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                              ModRec.AppendEntity(ImgRef)
                              Trans.AddNewlyCreatedDBObject(ImgRef, True)
                              ' The reference is linked to its definition after it is added to the
                              ' database, and is set to show even when it is not aligned with the
                              ' view.
                              .AssociateRasterDef(ImgDef)
                              .DisplayOptions = ImageDisplayOptions.Show Or ImageDisplayOptions.ShowUnaligned
                              .ShowImage = True
                           End With
                           ' Unloading keeps the definition in the drawing but releases its
                           ' pixels. The placement above has already used its Size.
                           If ImgLod <> "Yes" Then ImgDef.Unload(True)
                           ' Only images that reach this point are counted. A Teigha exception
                           ' during placement skips that file without a message.
                           ImgCnt += 1
                        End Using
                     Catch ExcTryLod As Teigha.Runtime.Exception
                     End Try
                  Else
                     EchoString(ActEdt, "DS> [" & Path.GetFileNameWithoutExtension(ImgFil) & "] World File Not Found !!!", True)
                  End If
               Next ImgFil
               Trans.Commit()
            End Using
            EchoString(ActEdt, "DS> Total of (" & ImgCnt.ToString & ") images inserted, zoom extents may be necessary.", True)
         End If
      End If
   End Sub

   ''' <summary>
   ''' Creates one drawing file per chosen image that has a world file. The drawing has the same
   ''' path with a .dwg extension and holds only that image, placed the same way WorldInsert places
   ''' it.
   ''' </summary>
   Public Sub WorldMakeDwgs()
      Dim FilOpn As New OpenFileDialog
      FilOpn.Filter = "All Supported Formats|*.bmp;*.gif;*.jpg;*.png;*.tif|Windows Bitmap (*.bmp)|*.bmp|CompuServe Gif (*.gif)|*.gif|Joint Photographic Experts Group (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|LizardTech MrSID Images (*.sid)|*.sid|Tagged Image File (*.tif)|*.tif"
      FilOpn.Title = "Select Image Files"
      FilOpn.Multiselect = True
      If FilOpn.ShowDialog = DialogResult.OK Then
         Dim ExpCnt As Integer = 0
         For Each WrkFil As String In FilOpn.FileNames
            Dim ImgExt As String = Path.GetExtension(WrkFil)
            Dim ImgPth As String = WrkFil.Replace(ImgExt, "")
            Dim ImgWrk As String = ImgExt.Substring(0, 2) & ImgExt.Substring(3, 1)
            Dim WldFil As String = WrkFil.Replace(ImgExt, "") & ImgWrk.ToLower & "w"
            If File.Exists(WldFil) Then
               Dim NewFil As String = WrkFil.Replace(Path.GetExtension(WrkFil), ".dwg")
               Dim WldLst As List(Of String) = ReadWorldFile(WldFil)
               Dim RefWid As Double = Trim(WldLst.Item(0))
               Dim ClnRtn As Double = Trim(WldLst.Item(1))
               Dim RowRtn As Double = Trim(WldLst.Item(2))
               Dim RefHgt As Double = Trim(WldLst.Item(3))
               Dim CtrX As Double = Trim(WldLst.Item(4))
               Dim CtrY As Double = Trim(WldLst.Item(5))
               ' The side database is built with default content and is never shown in the editor.
               ' It is saved and disposed within the same pass.
               Dim NewDwg As New Database(True, False)
               Dim TrnBlk As Teigha.DatabaseServices.Transaction = NewDwg.TransactionManager.StartTransaction
               Dim ImgDefNam As String = UCase(IO.Path.GetFileNameWithoutExtension(WrkFil))
               Dim ImgRef As New RasterImage
               Dim TrnOk As Boolean = False
               ' If any step throws, the Finally disposes the uncommitted transaction and the
               ' side database, and the exception ends the command. Files after it are not
               ' processed.
               Try
                  Dim ImgDicId As ObjectId = RasterImageDef.GetImageDictionary(NewDwg)
                  If ImgDicId.IsNull Then ImgDicId = RasterImageDef.CreateImageDictionary(NewDwg)
                  ' The image dictionary is opened for read and upgraded just before the
                  ' definition is stored in it.
                  Dim ImgDicDbo As DBDictionary = CType(TrnBlk.GetObject(ImgDicId, OpenMode.ForRead), DBDictionary)
                  Dim ImgDef As New RasterImageDef
                  ImgDef.SourceFileName = WrkFil
                  ImgDef.Load()
                  ImgDicDbo.UpgradeOpen()
                  Dim ImgDefObj As ObjectId = ImgDicDbo.SetAt(ImgDefNam, ImgDef)
                  TrnBlk.AddNewlyCreatedDBObject(ImgDef, True)
                  ImgRef.ImageDefId = ImgDefObj
                  With ImgRef
                     If RowRtn > 0 Then RowRtn = -RowRtn Else RowRtn = Math.Abs(RowRtn)
                     If RefHgt > 0 Then RefHgt = -RefHgt Else RefHgt = Math.Abs(RefHgt)
                     Dim ImgDir As New Point3d(CtrX, CtrY, 0)
                     Dim UseY As New Vector3d(RefWid * ImgDef.Size.X, ClnRtn * ImgDef.Size.X, 0)
                     Dim UseX As New Vector3d(RowRtn * ImgDef.Size.Y, RefHgt * ImgDef.Size.Y, 0)
                     .Orientation = New CoordinateSystem3d(ImgDir, UseY, UseX)
                     Dim AryPnt As Point3dCollection = .GetVertices
                     Dim AryCor As Point3dCollection = New Point3dCollection
                     AryCor.Add(AryPnt.Item(0))
                     AryCor.Add(AryPnt.Item(3))
                     AryCor.Add(AryPnt.Item(2))
                     AryCor.Add(AryPnt.Item(1))
                     AryPnt.Clear()
                     For CorInd As Integer = 0 To 3
                        AryPnt.Add(AryCor.Item(CorInd))
                     Next CorInd
#Region "Change Insertion Point From Top Left"
                     Dim AdjWid, AdjHgt, UseAng, BegAng As Double
                     Dim YLenVc2d As Vector2d = New Vector2d(RefWid, ClnRtn)
                     AdjWid = YLenVc2d.Length * 0.5
                     Dim XLenVc2d As Vector2d = New Vector2d(RefHgt, RowRtn)
                     AdjHgt = XLenVc2d.Length * 0.5
                     Dim AdjPnt As New Point3d
                     UseAng = AngleFromX(AryPnt.Item(2), AryPnt.Item(1))
                     AdjPnt = PolarPoint(AryPnt.Item(1), UseAng, AdjWid)
                     Dim BegPntUsd As New LineSegment3d(AryPnt.Item(1), AryPnt.Item(0))
                     BegAng = AngleFromX(AryPnt.Item(1), AryPnt.Item(0))
                     AdjPnt = PolarPoint(AdjPnt, BegAng, BegPntUsd.Length * 2 - AdjHgt)
#End Region
                     .Orientation = New CoordinateSystem3d(AdjPnt, UseY, UseX)
                  End With
                  Dim BlkTab As BlockTable = CType(TrnBlk.GetObject(NewDwg.BlockTableId, OpenMode.ForRead), BlockTable)
                  Dim ModRec As BlockTableRecord = CType(BlkTab.Item(BlockTableRecord.ModelSpace).GetObject(OpenMode.ForWrite), BlockTableRecord)
                  ModRec.AppendEntity(ImgRef)
                  TrnBlk.AddNewlyCreatedDBObject(ImgRef, True)
                  ImgRef.AssociateRasterDef(ImgDef)
                  TrnBlk.Commit()
                  ExpCnt += 1
                  TrnOk = True
               Finally
                  TrnBlk.Dispose()
                  If Not TrnOk Then
                     If ImgRef.ObjectId.IsNull Then ImgRef.Dispose()
                     NewDwg.Dispose()
                  End If
               End Try
               ' Zoom extents is applied before saving so the drawing opens on the image. The save
               ' uses the DwgVersion named in the SaveAs call.
               DbZoomExtents(NewDwg)
               NewDwg.SaveAs(NewFil, DwgVersion.AC1027)
               NewDwg.Dispose()
            End If
         Next
         EchoString(ActEdt, "DS> Total of (" & ExpCnt.ToString & ") drawings created from world files.", True)
      End If
   End Sub

   ''' <summary>
   ''' Shows the chosen image's file in Windows. A process whose main window title starts with the
   ''' file name is brought to the front; otherwise the file is opened with its associated program.
   ''' </summary>
   Public Sub WindowsView()
      SetCommandHelp(ActEdt(), "")
      Dim ImgOid As ObjectId = GetOrSelectImage()
      If ImgOid.IsValid Then
         Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim ImgRef As RasterImage = CType(ImgOid.GetObject(OpenMode.ForRead), RasterImage)
            Dim ImgDef As RasterImageDef = CType(ImgRef.ImageDefId.GetObject(OpenMode.ForRead), RasterImageDef)
            Dim ImaFil As String = ImgDef.ActiveFileName
            If File.Exists(ImaFil) Then
               Dim ProDis As Integer = 0
               Dim ImaPro As Process
               For Each ImaPro In Process.GetProcesses
                  ' The title is matched on the file name with its extension. Example: for
                  ' site.jpg, a window titled "site.jpg - Viewer" matches.
                  If ImaPro.MainWindowTitle.StartsWith(Path.GetFileName(ImaFil)) Then
                     ProDis = ImaPro.Id
                     Exit For
                  End If
               Next
               If ProDis > 0 Then
                  AppActivate(ProDis)
               Else
                  Process.Start(ImaFil)
               End If
            Else
               MsgBox("Cannot Find Image", vbExclamation, "RasterWorks")
            End If
            Trans.Commit()
         End Using
      End If
   End Sub

#End Region

#Region "Subroutine Level"

   ''' <summary>
   ''' Returns the direction from BegPnt to EndPnt as an angle in radians, measured in the world XY
   ''' plane from the X axis.
   ''' </summary>
   Private Function AngleFromX(ByVal BegPnt As Point3d, ByVal EndPnt As Point3d) As Double
      AngleFromX = (EndPnt - BegPnt).AngleOnPlane(New Plane(New Point3d(0, 0, 0), New Vector3d(0, 0, 1)))
   End Function

   ''' <summary>
   ''' Finds the program registered to edit a file type. The extension key's default value names a
   ''' class, whose shell\edit\command holds the command line. Example: "C:\Tools\ed.exe" "%1"
   ''' becomes C:\Tools\ed.exe|%1 and then C:\Tools\ed.exe. A missing key, or a command without a
   ''' quoted path followed by a quoted argument, ends in the empty Catch and returns "".
   ''' </summary>
   Private Function ApplicationForExtension(ByVal ChkExt As String) As String
      ApplicationForExtension = ""
      Try
         Dim KeyPat As String = "." & ChkExt
         Dim ClsKey As RegistryKey = Registry.ClassesRoot
         Dim ExtKey As RegistryKey = ClsKey.OpenSubKey(KeyPat)
         Dim KeyVal As String = ExtKey.GetValue(Nothing).ToString
         ExtKey.Close()
         Dim CmdKey As RegistryKey = ClsKey.OpenSubKey(KeyVal & "\shell\edit\command")
         Dim AppStr As String = CmdKey.GetValue(Nothing).ToString
         CmdKey.Close()
         AppStr = AppStr.Replace(""" """, """|""")
         AppStr = AppStr.Replace("""", "")
         AppStr = AppStr.Substring(0, AppStr.IndexOf("|"))
         ApplicationForExtension = AppStr.Trim
      Catch
      End Try
   End Function

   ''' <summary>
   ''' Orders records by insertion point with a 0.5 tolerance. Points within 0.5 in both X and Y
   ''' compare equal. Otherwise a higher Y comes first, and when the Y values are within 0.5 a
   ''' smaller X comes first. Example: (10,100) against (20,100.3) gives -1.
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

   ''' <summary>
   ''' Builds a new file name in the same folder: base name, a dot, a DateTimeKey value, then the
   ''' original extension. A trailing numeric part of exactly 16 characters after the last dot is
   ''' removed first, so names do not pile up suffixes. Example: site.1234567890123456.png becomes
   ''' site.&lt;key&gt;.png.
   ''' </summary>
   Public Function NewImageName(ByVal OrgFil As String) As String
      Dim NewFil, ImgExt, OrgBas As String
      Dim DirPth As String
      DirPth = Path.GetDirectoryName(OrgFil)
      OrgBas = Path.GetFileNameWithoutExtension(OrgFil)
      If OrgBas.Contains(".") Then
         Dim LstDot As String = OrgBas.Substring(OrgBas.LastIndexOf(".") + 1)
         If IsNumeric(LstDot) Then
            If LstDot.Length = 16 Then OrgBas = OrgBas.Replace("." & LstDot, "")
         End If
      End If
      ImgExt = Path.GetExtension(OrgFil)
      NewFil = DirPth & "\" & OrgBas & "." & SupGenDateTime.DateTimeKey(Nothing) & ImgExt
      NewImageName = NewFil
   End Function

   ''' <summary>
   ''' Returns the only image in the drawing without asking, or prompts for one when there are
   ''' several. It returns ObjectId.Null when there are none or the prompt is cancelled, so callers
   ''' test IsValid.
   ''' </summary>
   Private Function GetOrSelectImage() As ObjectId
      GetOrSelectImage = ObjectId.Null
      Dim TypVal As New List(Of TypedValue)
      TypVal.Add(New TypedValue(DxfCode.Start, "IMAGE"))
      Dim Fltr As New SelectionFilter(TypVal.ToArray)
      Dim Res As PromptSelectionResult = ActEdt.SelectAll(Fltr)
      If Res.Status = PromptStatus.OK Then
         Dim RefLst As New List(Of ObjectId)(Res.Value.GetObjectIds)
         If RefLst.Count = 1 Then
            EchoString(ActEdt, "DS> Drawing Contains Only One Image, Selection Automatic.", True)
            GetOrSelectImage = RefLst.Item(0)
         Else
            Dim Opt As New PromptEntityOptions(vbLf & "DS> Select Image: ")
            Opt.SetRejectMessage(vbLf & "DS> Selection Error !")
            Opt.AddAllowedClass(GetType(RasterImage), True)
            Dim ImgRes As PromptEntityResult = ActEdt.GetEntity(Opt)
            If ImgRes.Status = PromptStatus.OK Then GetOrSelectImage = ImgRes.ObjectId
         End If
      Else
         MsgBox("Current Drawing Contains No Images", vbInformation, "RasterWorks")
      End If
   End Function

   ''' <summary>
   ''' Returns the point at distance HorDis from BasPnt in direction UseAng (radians), keeping
   ''' BasPnt's Z. Example: from (0,0,5) at pi/2 with distance 10 the result is about (0,10,5).
   ''' </summary>
   Private Function PolarPoint(ByVal BasPnt As Point3d, ByVal UseAng As Double,
                               ByVal HorDis As Double) As Point3d
      Dim DioHor As Double = HorDis * Math.Cos(UseAng)
      Dim DioVer As Double = HorDis * Math.Sin(UseAng)
      PolarPoint = New Point3d(BasPnt.X + DioHor, BasPnt.Y + DioVer, BasPnt.Z)
   End Function

   ''' <summary>
   ''' Records file names against an image definition id in AppSupport.AppImgDic. A new entry gets
   ''' the drawing's GUID and a one-name list. An existing entry gains the name only if it is not
   ''' already listed, and is then stored back.
   ''' </summary>
   Public Sub PostImageUpdate(ByVal DefOid As ObjectId, ByVal NewFil As String)
      Dim NewDic As AppSupport.ImgDicType = Nothing
      If Not AppSupport.AppImgDic.ContainsKey(DefOid) Then
         NewDic.DwgSig = SupGenEditor.DwgGuid(SupGenEditor.ActEdt)
         NewDic.FilLst = New List(Of String)(New String() {NewFil})
         AppSupport.AppImgDic.Add(DefOid, NewDic)
      Else
         NewDic = AppSupport.AppImgDic(DefOid)
         SupGenStrings.CheckAdd(NewDic.FilLst, NewFil)
         AppSupport.AppImgDic(DefOid) = NewDic
      End If
   End Sub

   ''' <summary>
   ''' Turns a keyword typed at a selection prompt into a Teigha exception with status OK whose
   ''' message is the typed input, so the selection call is abandoned and DrawObjects can read the
   ''' keyword.
   ''' </summary>
   Private Sub PromptKeywordInput(ByVal sender As Object, ByVal e As SelectionTextInputEventArgs)
      Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.OK, e.Input)
   End Sub

   ''' <summary>
   ''' Splits a world file into lines. Text containing CRLF is split on CR, so each later element
   ''' still begins with LF. LF-only text is split on LF. Text with no line break yields an empty
   ''' list, and a trailing break adds an empty last element.
   ''' </summary>
   Private Function ReadWorldFile(ByVal FilNam As String) As List(Of String)
      ReadWorldFile = New List(Of String)
      Dim WldStr As String = IO.File.ReadAllText(FilNam)
      If InStr(WldStr, ControlChars.CrLf) Then
         ReadWorldFile.AddRange(WldStr.Split(CChar(ControlChars.Cr)))
      ElseIf InStr(WldStr, ControlChars.Lf) Then
         ReadWorldFile.AddRange(WldStr.Split(CChar(ControlChars.Lf)))
      End If
   End Function

#End Region

#End If
End Module
