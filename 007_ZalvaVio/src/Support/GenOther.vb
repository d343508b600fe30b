Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.Geometry

''' <summary>
''' The plug-in's handle-based access to the active drawing: objects are named by their handle (a
''' Long) and read into or written from the plain records of GenTypeDef (DsInsertX, DsMtextX ...);
''' extended data goes in and out as arrays of group codes and values. Each call is a transaction of
''' its own.
''' </summary>
Public Module GenOther
  ''' <summary>The id of the handle in the active drawing; Null when the drawing has no such object.</summary>
  Private Function HndOid(ByVal ObjHnd As Long) As ObjectId
    Try
      Dim CurOid As ObjectId = ActDbs.GetObjectId(False, New Handle(ObjHnd), 0)
      If CurOid.IsValid AndAlso Not CurOid.IsErased Then Return CurOid
    Catch Exc As Teigha.Runtime.Exception
    End Try
    Return ObjectId.Null
  End Function

  ''' <summary>The kind of the handle's object, by its class name (MText, DBText, BlockReference ...); "" when there is none.</summary>
  Public Function ObjTypeX(ByVal ObjHnd As Long) As String
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return ""
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Return CurTrn.GetObject(CurOid, OpenMode.ForRead).GetType.Name
    End Using
  End Function

  ''' <summary>The names of the drawing's blocks (IncAll: anonymous and external too; AttOnly: only blocks with attributes).</summary>
  Public Function BlockListX(ByVal IncAll As Boolean, ByVal AttOnly As Boolean) As List(Of String)
    Return BlockList(ActDbs, IncAll, AttOnly)
  End Function

  ''' <summary>The attribute tags of the named block; empty when the drawing has no such block.</summary>
  Public Function BlockAttrTagsX(ByVal BlkNam As String) As List(Of String)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim BlkRec As BlockTableRecord = BlockRecByName(ActDbs, BlkNam, OpenMode.ForRead)
      If BlkRec Is Nothing Then Return New List(Of String)
      Return SupExtBlockRec.TagList(BlkRec)
    End Using
  End Function

  ''' <summary>Reads the block reference of the handle and its attributes (tag to text); False when the handle is no block reference.</summary>
  Public Function InsertGetX(ByVal ObjHnd As Long, ByRef InsDat As DsInsertX, ByRef AttDic As Dictionary(Of String, String)) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return False
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim BlkRef As BlockReference = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForRead), BlockReference)
      If BlkRef Is Nothing Then Return False
      InsDat.Handle = ObjHnd
      InsDat.BlkNam = SupExtBlockRef.EffectiveName(BlkRef)
      InsDat.AnoNam = BlkRef.Name
      InsDat.InsPnt = P3D2XYZ(BlkRef.Position)
      InsDat.Layer = BlkRef.Layer
      InsDat.Color = BlkRef.Color.ColorIndex
      InsDat.Scale = New PointXYZ(BlkRef.ScaleFactors.X, BlkRef.ScaleFactors.Y, BlkRef.ScaleFactors.Z)
      InsDat.Rotate = BlkRef.Rotation
      AttDic = SupExtBlockRef.GetAttributes(BlkRef)
      InsDat.HasAtt = AttDic.Count > 0
      CurTrn.Commit()
    End Using
    Return True
  End Function

  ''' <summary>Reads the multiline text of the handle (its contents with their format codes); False when the handle is no multiline text.</summary>
  Public Function MtextGetX(ByVal ObjHnd As Long, ByRef MtxDat As DsMtextX) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return False
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurMtx As MText = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForRead), MText)
      If CurMtx Is Nothing Then Return False
      MtxDat.Handle = ObjHnd
      MtxDat.InsPnt = P3D2XYZ(CurMtx.Location)
      MtxDat.Attach = CShort(CurMtx.Attachment)
      MtxDat.Text = CurMtx.Contents
      MtxDat.Layer = CurMtx.Layer
      MtxDat.Color = CurMtx.Color.ColorIndex
      MtxDat.Height = CurMtx.TextHeight
      MtxDat.Width = CurMtx.Width
      MtxDat.Rotation = CurMtx.Rotation
      MtxDat.Style = If(CurMtx.TextStyleId.IsValid, CType(CurTrn.GetObject(CurMtx.TextStyleId, OpenMode.ForRead), TextStyleTableRecord).Name, "")
      MtxDat.Strikethru = CurMtx.Contents.Contains("\K")
      MtxDat.NumLin = CShort(CurMtx.Text.Split(New String() {vbCrLf}, StringSplitOptions.None).Length)
      CurTrn.Commit()
    End Using
    Return True
  End Function

  ''' <summary>Gives the multiline text its record's properties: place, attachment, layer, colour, size, rotation, style (the ones set).</summary>
  Private Sub MtextSet(ByVal CurTrn As Transaction, ByVal CurMtx As MText, ByVal MtxDat As DsMtextX)
    CurMtx.Location = XYZ2P3D(MtxDat.InsPnt)
    If MtxDat.Attach >= 1 AndAlso MtxDat.Attach <= 9 Then CurMtx.Attachment = CType(MtxDat.Attach, AttachmentPoint)
    If Not String.IsNullOrEmpty(MtxDat.Layer) Then CurMtx.LayerId = LayerAdd(ActDbs, MtxDat.Layer)
    If MtxDat.Color > 0 AndAlso MtxDat.Color <= 256 Then CurMtx.Color = Color.FromColorIndex(ColorMethod.ByAci, CShort(MtxDat.Color))
    If MtxDat.Height > 0 Then CurMtx.TextHeight = MtxDat.Height
    CurMtx.Width = MtxDat.Width
    CurMtx.Rotation = MtxDat.Rotation
    If Not String.IsNullOrEmpty(MtxDat.Style) Then
      Dim StyTbl As TextStyleTable = CurTrn.GetObject(ActDbs.TextStyleTableId, OpenMode.ForRead)
      If StyTbl.Has(MtxDat.Style) Then CurMtx.TextStyleId = StyTbl(MtxDat.Style)
    End If
  End Sub

  ''' <summary>Writes the record back to the multiline text of the handle: with TxtOnly just its text; False when the handle is no multiline text.</summary>
  Public Function MtextUpdateX(ByVal ObjHnd As Long, ByVal MtxDat As DsMtextX, ByVal TxtOnly As Boolean) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return False
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurMtx As MText = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForWrite), MText)
      If CurMtx Is Nothing Then Return False
      CurMtx.Contents = MtxDat.Text
      If Not TxtOnly Then MtextSet(CurTrn, CurMtx, MtxDat)
      CurTrn.Commit()
    End Using
    Return True
  End Function

  ''' <summary>Adds multiline text made from the record to the space named ("Current", "Model" or a layout or block name); returns its handle, 0 when there is no such space.</summary>
  Public Function MtextAddX(ByVal SpcNam As String, ByVal MtxDat As DsMtextX) As Long
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim SpcOid As ObjectId
      Select Case SpcNam.ToUpper
        Case "CURRENT" : SpcOid = ActDbs.CurrentSpaceId
        Case "MODEL" : SpcOid = ModelSpaceId(ActDbs)
        Case Else
          SpcOid = LayoutManager.Current.GetLayoutId(SpcNam)
          If Not SpcOid.IsNull Then
            SpcOid = CType(CurTrn.GetObject(SpcOid, OpenMode.ForRead), Layout).BlockTableRecordId
          Else
            Dim BlkRec As BlockTableRecord = BlockRecByName(ActDbs, SpcNam, OpenMode.ForRead)
            If BlkRec Is Nothing Then Return 0
            SpcOid = BlkRec.ObjectId
          End If
      End Select
      Dim NewMtx As MText = SupExtBlockRec.AddMtext(CurTrn.GetObject(SpcOid, OpenMode.ForWrite), XYZ2P3D(MtxDat.InsPnt), MtxDat.Text)
      MtextSet(CurTrn, NewMtx, MtxDat)
      CurTrn.Commit()
      Return NewMtx.Handle.Value
    End Using
  End Function

  ''' <summary>
  ''' Reads the extended data of the application from the handle's object: group codes and values,
  ''' the application's name (1001) first; False when it carries none.
  ''' </summary>
  Public Function ObjXdataGetX(ByVal ObjHnd As Long, ByVal AppNam As String, ByRef XdpFlg() As Short, ByRef XdpVal() As Object) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return False
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim ResBuf As ResultBuffer = CurTrn.GetObject(CurOid, OpenMode.ForRead).GetXDataForApplication(AppNam)
      If ResBuf Is Nothing Then Return False
      Dim TypVal() As TypedValue = ResBuf.AsArray
      XdpFlg = TypVal.Select(Function(T) T.TypeCode).ToArray
      XdpVal = TypVal.Select(Function(T) T.Value).ToArray
    End Using
    Return True
  End Function

  ''' <summary>Gives the handle's object the extended data of the arrays (the application's name, 1001, first), registering the application; it replaces that application's data.</summary>
  Public Function ObjXdataAddX(ByVal ObjHnd As Long, ByVal AppNam As String, ByVal XdpFlg() As Short, ByVal XdpVal() As Object) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return False
    RegAppAdd(ActDbs, AppNam)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim ResBuf As New ResultBuffer
      For XdpIdx As Integer = 0 To XdpFlg.Length - 1
        ResBuf.Add(New TypedValue(XdpFlg(XdpIdx), XdpVal(XdpIdx)))
      Next
      CurTrn.GetObject(CurOid, OpenMode.ForWrite).XData = ResBuf
      CurTrn.Commit()
    End Using
    Return True
  End Function

  ''' <summary>Removes the application's extended data from the handle's object.</summary>
  Public Function ObjXdataRemoveX(ByVal ObjHnd As Long, ByVal AppNam As String) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return False
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurObj As DBObject = CurTrn.GetObject(CurOid, OpenMode.ForWrite)
      If CurObj.GetXDataForApplication(AppNam) IsNot Nothing Then CurObj.XData = New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, AppNam))
      CurTrn.Commit()
    End Using
    Return True
  End Function

  ''' <summary>The id of the space named ("Current", "Model" or a layout or block name); Null when there is no such space.</summary>
  Private Function SpaceOid(ByVal CurTrn As Transaction, ByVal SpcNam As String) As ObjectId
    Select Case SpcNam.ToUpper
      Case "CURRENT", "" : Return ActDbs.CurrentSpaceId
      Case "MODEL" : Return ModelSpaceId(ActDbs)
    End Select
    Dim LyoOid As ObjectId = LayoutManager.Current.GetLayoutId(SpcNam)
    If Not LyoOid.IsNull Then Return CType(CurTrn.GetObject(LyoOid, OpenMode.ForRead), Layout).BlockTableRecordId
    Dim BlkRec As BlockTableRecord = BlockRecByName(ActDbs, SpcNam, OpenMode.ForRead)
    Return If(BlkRec Is Nothing, ObjectId.Null, BlkRec.ObjectId)
  End Function

  ''' <summary>Gives the entity the layer (made when missing) and colour value (see Value2Color) of a record, the ones set.</summary>
  Private Sub LayerColorSet(ByVal CurEnt As Entity, ByVal LayNam As String, ByVal ColVal As Integer)
    If Not String.IsNullOrEmpty(LayNam) Then CurEnt.LayerId = LayerAdd(ActDbs, LayNam)
    If ColVal <> 0 Then CurEnt.Color = Value2Color(ColVal)
  End Sub

  ''' <summary>A new anonymous block (*U1, *U2 ...) in the active drawing; returns its name.</summary>
  Public Function BlockAddAnonX() As String
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim BlkNam As String = BlockAddAnon(ActDbs).Name
      CurTrn.Commit()
      Return BlkNam
    End Using
  End Function

  ''' <summary>The description of the named block; "" when it has none or there is no such block.</summary>
  Public Function BlockDescGetX(ByVal BlkNam As String) As String
    Dim BlkDsc As String = ""
    BlockCommentDict(ActDbs, True, False).TryGetValue(BlkNam, BlkDsc)
    Return If(BlkDsc, "")
  End Function

  ''' <summary>The default text of the block's attribute of the tag; "" when there is none.</summary>
  Public Function BlockAttrDefaultX(ByVal BlkNam As String, ByVal AttTag As String) As String
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim BlkRec As BlockTableRecord = BlockRecByName(ActDbs, BlkNam, OpenMode.ForRead)
      If BlkRec Is Nothing Then Return ""
      For Each EntOid As ObjectId In BlkRec
        Dim AttDef As AttributeDefinition = TryCast(CurTrn.GetObject(EntOid, OpenMode.ForRead), AttributeDefinition)
        If AttDef IsNot Nothing AndAlso String.Equals(AttDef.Tag, AttTag, StringComparison.OrdinalIgnoreCase) Then Return AttDef.TextString
      Next
    End Using
    Return ""
  End Function

  ''' <summary>
  ''' Adds a reference to the record's block in the space named (see MtextAddX), at its point, scale
  ''' (X, Y and Z; the attributes sized by X's size), rotation, layer and colour, its attributes given
  ''' their texts by tag from AttDic; returns its handle, 0 when there is no such space or block.
  ''' </summary>
  Public Function InsertAddX(ByVal SpcNam As String, ByVal InsDat As DsInsertX, ByVal AttDic As Dictionary(Of String, String)) As Long
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim SpcOid As ObjectId = SpaceOid(CurTrn, SpcNam)
      Dim BlkRec As BlockTableRecord = BlockRecByName(ActDbs, InsDat.BlkNam, OpenMode.ForRead)
      If SpcOid.IsNull OrElse BlkRec Is Nothing Then Return 0
      Dim NewRef As BlockReference = SupExtBlockRec.AddInsert(CurTrn.GetObject(SpcOid, OpenMode.ForWrite), BlkRec, XYZ2P3D(InsDat.InsPnt), 1, InsDat.Rotate, AttDic)
      If InsDat.Scale.X <> 0 Then NewRef.TransformBy(Matrix3d.Scaling(Math.Abs(InsDat.Scale.X), NewRef.Position)) : NewRef.ScaleFactors = New Scale3d(InsDat.Scale.X, InsDat.Scale.Y, InsDat.Scale.Z)
      LayerColorSet(NewRef, InsDat.Layer, InsDat.Color)
      CurTrn.Commit()
      Return NewRef.Handle.Value
    End Using
  End Function

  ''' <summary>
  ''' Writes to the block reference of the handle: the attribute texts of AttDic (by tag) and, unless
  ''' AttOnly, the record's point, scale (X, Y and Z; the attributes sized by X's size), rotation, layer
  ''' and colour; False when it is no block reference.
  ''' </summary>
  Public Function InsertUpdateX(ByVal ObjHnd As Long, ByVal InsDat As DsInsertX, ByVal AttDic As Dictionary(Of String, String), ByVal AttOnly As Boolean) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return False
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim BlkRef As BlockReference = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForWrite), BlockReference)
      If BlkRef Is Nothing Then Return False
      If AttDic IsNot Nothing Then SupExtBlockRef.SetAttributes(BlkRef, AttDic)
      If Not AttOnly Then
        BlkRef.TransformBy(Matrix3d.Displacement(BlkRef.Position.GetVectorTo(XYZ2P3D(InsDat.InsPnt))))
        BlkRef.TransformBy(Matrix3d.Rotation(InsDat.Rotate - BlkRef.Rotation, Vector3d.ZAxis, BlkRef.Position))
        If InsDat.Scale.X <> 0 AndAlso BlkRef.ScaleFactors.X <> 0 Then BlkRef.TransformBy(Matrix3d.Scaling(Math.Abs(InsDat.Scale.X / BlkRef.ScaleFactors.X), BlkRef.Position)) : BlkRef.ScaleFactors = New Scale3d(InsDat.Scale.X, InsDat.Scale.Y, InsDat.Scale.Z)
        LayerColorSet(BlkRef, InsDat.Layer, InsDat.Color)
      End If
      CurTrn.Commit()
    End Using
    Return True
  End Function

  ''' <summary>Makes the block reference of the handle static when it is dynamic (it keeps its current geometry); any other is left as it is; False when it is no block reference.</summary>
  Public Function InsertMakeStaticX(ByVal ObjHnd As Long) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return False
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim BlkRef As BlockReference = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForWrite), BlockReference)
      If BlkRef Is Nothing Then Return False
      If BlkRef.IsDynamicBlock Then BlkRef.ConvertToStaticBlock()
      CurTrn.Commit()
    End Using
    Return True
  End Function

  ''' <summary>
  ''' The properties of the handle's object by name: Type, Handle, Layer, Color; for a block reference
  ''' Name (its block's) and IsDynamic; for an image Name, SourceFile, ActiveFile and FileType. Empty
  ''' when there is no such object.
  ''' </summary>
  Public Function ObjPropertiesX(ByVal ObjHnd As Long) As Dictionary(Of String, String)
    Dim RetDic As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return RetDic
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurEnt As Entity = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForRead), Entity)
      If CurEnt Is Nothing Then Return RetDic
      RetDic("Type") = CurEnt.GetType.Name
      RetDic("Handle") = CurEnt.Handle.ToString
      RetDic("Layer") = CurEnt.Layer
      RetDic("Color") = Color2Value(CurEnt.Color).ToString
      If TypeOf CurEnt Is BlockReference Then
        Dim BlkRef As BlockReference = CType(CurEnt, BlockReference)
        RetDic("Name") = SupExtBlockRef.EffectiveName(BlkRef)
        RetDic("IsDynamic") = (Not String.Equals(RetDic("Name"), BlkRef.Name, StringComparison.OrdinalIgnoreCase)).ToString
      ElseIf TypeOf CurEnt Is RasterImage Then
        Dim ImgDef As RasterImageDef = CurTrn.GetObject(CType(CurEnt, RasterImage).ImageDefId, OpenMode.ForRead)
        RetDic("Name") = IO.Path.GetFileNameWithoutExtension(ImgDef.SourceFileName)
        RetDic("SourceFile") = ImgDef.SourceFileName
        RetDic("ActiveFile") = ImgDef.ActiveFileName
        RetDic("FileType") = ImgDef.FileType
      End If
    End Using
    Return RetDic
  End Function

  ''' <summary>The names of the drawing's layers, sorted; IncDep adds those of external references.</summary>
  Public Function LayerListX(ByVal IncDep As Boolean) As List(Of String)
    Return LayerList(ActDbs, IncDep)
  End Function

  ''' <summary>Whether the drawing has a layer of the name.</summary>
  Public Function LayerExistsX(ByVal LayNam As String) As Boolean
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Return CType(CurTrn.GetObject(ActDbs.LayerTableId, OpenMode.ForRead), LayerTable).Has(LayNam)
    End Using
  End Function

  ''' <summary>The names of the drawing's text styles, sorted; IncDep adds those of external references (name|style).</summary>
  Public Function StyleListX(ByVal IncDep As Boolean) As List(Of String)
    Dim RetLst As New List(Of String)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each StyOid As ObjectId In CType(CurTrn.GetObject(ActDbs.TextStyleTableId, OpenMode.ForRead), TextStyleTable)
        Dim StyRec As TextStyleTableRecord = CurTrn.GetObject(StyOid, OpenMode.ForRead)
        If StyRec.Name = "" OrElse (Not IncDep AndAlso StyRec.Name.Contains("|")) Then Continue For
        RetLst.Add(StyRec.Name)
      Next
    End Using
    RetLst.Sort(StringComparer.OrdinalIgnoreCase)
    Return RetLst
  End Function

  ''' <summary>The names of the drawing's table styles, sorted; IncDep adds those of external references (name|style).</summary>
  Public Function TableStyleListX(ByVal IncDep As Boolean) As List(Of String)
    Dim RetLst As New List(Of String)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      If ActDbs.TableStyleDictionaryId.IsNull Then Return RetLst
      For Each DicEnt As DBDictionaryEntry In CType(CurTrn.GetObject(ActDbs.TableStyleDictionaryId, OpenMode.ForRead), DBDictionary)
        If IncDep OrElse Not DicEnt.Key.Contains("|") Then RetLst.Add(DicEnt.Key)
      Next
    End Using
    RetLst.Sort(StringComparer.OrdinalIgnoreCase)
    Return RetLst
  End Function

  ''' <summary>Whether the named table style shows a title row; False when there is no such style.</summary>
  Public Function TableStyleHasTitleX(ByVal StyNam As String) As Boolean
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      If ActDbs.TableStyleDictionaryId.IsNull Then Return False
      Dim StyDic As DBDictionary = CurTrn.GetObject(ActDbs.TableStyleDictionaryId, OpenMode.ForRead)
      If Not StyDic.Contains(StyNam) Then Return False
      Return Not CType(CurTrn.GetObject(StyDic.GetAt(StyNam), OpenMode.ForRead), TableStyle).IsTitleSuppressed
    End Using
  End Function

  ''' <summary>The drawing's image definitions: their names (FulNam: their files) from the image dictionary, sorted.</summary>
  Public Function RasterListX(ByVal FulNam As Boolean) As List(Of String)
    Dim RetLst As New List(Of String)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim DicOid As ObjectId = RasterImageDef.GetImageDictionary(ActDbs)
      If DicOid.IsNull Then Return RetLst
      For Each DicEnt As DBDictionaryEntry In CType(CurTrn.GetObject(DicOid, OpenMode.ForRead), DBDictionary)
        RetLst.Add(If(FulNam, CType(CurTrn.GetObject(DicEnt.Value, OpenMode.ForRead), RasterImageDef).SourceFileName, DicEnt.Key))
      Next
    End Using
    RetLst.Sort(StringComparer.OrdinalIgnoreCase)
    Return RetLst
  End Function

  ''' <summary>The file of the named image definition; "" when there is none.</summary>
  Public Function RasterFullNameX(ByVal ImgNam As String) As String
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim DicOid As ObjectId = RasterImageDef.GetImageDictionary(ActDbs)
      If DicOid.IsNull Then Return ""
      Dim ImgDic As DBDictionary = CurTrn.GetObject(DicOid, OpenMode.ForRead)
      If Not ImgDic.Contains(ImgNam) Then Return ""
      Return CType(CurTrn.GetObject(ImgDic.GetAt(ImgNam), OpenMode.ForRead), RasterImageDef).SourceFileName
    End Using
  End Function

  ''' <summary>The image definitions of the file (by its source or active file name).</summary>
  Private Iterator Function RasterDefs(ByVal CurTrn As Transaction, ByVal FilNam As String) As IEnumerable(Of RasterImageDef)
    Dim DicOid As ObjectId = RasterImageDef.GetImageDictionary(ActDbs)
    If DicOid.IsNull Then Return
    For Each DicEnt As DBDictionaryEntry In CType(CurTrn.GetObject(DicOid, OpenMode.ForRead), DBDictionary)
      Dim ImgDef As RasterImageDef = CurTrn.GetObject(DicEnt.Value, OpenMode.ForRead)
      If String.Equals(ImgDef.SourceFileName, FilNam, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(ImgDef.ActiveFileName, FilNam, StringComparison.OrdinalIgnoreCase) Then Yield ImgDef
    Next
  End Function

  ''' <summary>Unloads the image definitions of the file (so the file can be changed).</summary>
  Public Sub RasterUnloadX(ByVal FilNam As String)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each ImgDef As RasterImageDef In RasterDefs(CurTrn, FilNam).ToList
        ImgDef.UpgradeOpen()
        ImgDef.Unload(True)
      Next
      CurTrn.Commit()
    End Using
  End Sub

  ''' <summary>Loads the image definitions of the file again (from the file as it is now).</summary>
  Public Sub RasterReloadX(ByVal FilNam As String)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each ImgDef As RasterImageDef In RasterDefs(CurTrn, FilNam).ToList
        ImgDef.UpgradeOpen()
        ImgDef.Load()
      Next
      CurTrn.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Adds the record's image file to the space named (see MtextAddX) at its point, width and height
  ''' (the picture's own size in pixels where not set) times its scale, rotation, layer and colour;
  ''' returns its handle, -1 when the file or the space is not there.
  ''' </summary>
  Public Function ImageAddX(ByVal SpcNam As String, ByVal ImgDat As DsImageX) As Long
    If String.IsNullOrEmpty(ImgDat.ImgFil) OrElse Not IO.File.Exists(ImgDat.ImgFil) Then Return -1
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim SpcOid As ObjectId = SpaceOid(CurTrn, SpcNam)
      If SpcOid.IsNull Then Return -1
      Dim ImgDef As RasterImageDef = ImageLoad(ActDbs, ImgDat.ImgFil)
      Dim ImgScl As Double = If(ImgDat.Scale > 0, ImgDat.Scale, 1)
      Dim ImgWid As Double = If(ImgDat.Width > 0, ImgDat.Width, ImgDef.Size.X) * ImgScl
      Dim ImgHgt As Double = If(ImgDat.Height > 0, ImgDat.Height, ImgDef.Size.Y) * ImgScl
      Dim NewImg As RasterImage = SupExtBlockRec.AddImage(CurTrn.GetObject(SpcOid, OpenMode.ForWrite), ImgDef, XYZ2P3D(ImgDat.InsPnt), ImgWid, ImgHgt)
      NewImg.U = New Vector3d(ImgWid * Math.Cos(ImgDat.Rotate), ImgWid * Math.Sin(ImgDat.Rotate), 0)
      NewImg.V = New Vector3d(-ImgHgt * Math.Sin(ImgDat.Rotate), ImgHgt * Math.Cos(ImgDat.Rotate), 0)
      NewImg.ImageTransparency = ImgDat.UseTrn
      LayerColorSet(NewImg, ImgDat.Layer, ImgDat.Color)
      CurTrn.Commit()
      Return NewImg.Handle.Value
    End Using
  End Function

  ''' <summary>Reads the lightweight polyline of the handle into the record; False when it is none.</summary>
  Public Function PolyGetX(ByVal ObjHnd As Long, ByRef PlnDat As DsPolylineX) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return False
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurPln As Polyline = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForRead), Polyline)
      Dim CurPl3 As Polyline3d = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForRead), Polyline3d)
      If CurPl3 IsNot Nothing Then
        ' A 3D polyline: its vertices, with no bulges or widths.
        Dim VtxPts As List(Of Point3d) = CurPl3.Cast(Of ObjectId).Select(Function(V) CType(CurTrn.GetObject(V, OpenMode.ForRead), PolylineVertex3d).Position).ToList
        PlnDat.Handle = ObjHnd
        PlnDat.Type = CByte(PlineType.Poly3d)
        ReDim PlnDat.VtxPts(VtxPts.Count - 1), PlnDat.HorBul(VtxPts.Count - 1), PlnDat.VerBul(VtxPts.Count - 1), PlnDat.WidBeg(VtxPts.Count - 1), PlnDat.WidEnd(VtxPts.Count - 1)
        For VtxIdx As Integer = 0 To VtxPts.Count - 1
          PlnDat.VtxPts(VtxIdx) = P3D2XYZ(VtxPts(VtxIdx))
        Next
        PlnDat.Closed = CurPl3.Closed
        PlnDat.Layer = CurPl3.Layer
        PlnDat.Color = Color2Value(CurPl3.Color)
        PlnDat.Linetype = CurPl3.Linetype
        Return True
      End If
      If CurPln Is Nothing Then Return False
      Dim VtxCnt As Integer = CurPln.NumberOfVertices
      PlnDat.Handle = ObjHnd
      PlnDat.Type = CByte(PlineType.PolyLw)
      ReDim PlnDat.VtxPts(VtxCnt - 1), PlnDat.HorBul(VtxCnt - 1), PlnDat.VerBul(VtxCnt - 1), PlnDat.WidBeg(VtxCnt - 1), PlnDat.WidEnd(VtxCnt - 1)
      For VtxIdx As Integer = 0 To VtxCnt - 1
        PlnDat.VtxPts(VtxIdx) = P3D2XYZ(CurPln.GetPoint3dAt(VtxIdx))
        PlnDat.HorBul(VtxIdx) = CurPln.GetBulgeAt(VtxIdx)
        PlnDat.WidBeg(VtxIdx) = CurPln.GetStartWidthAt(VtxIdx)
        PlnDat.WidEnd(VtxIdx) = CurPln.GetEndWidthAt(VtxIdx)
      Next
      PlnDat.Closed = CurPln.Closed
      PlnDat.Layer = CurPln.Layer
      PlnDat.Color = Color2Value(CurPln.Color)
      PlnDat.Linetype = CurPln.Linetype
      PlnDat.LtypeGen = CurPln.Plinegen
      PlnDat.Thickness = CurPln.Thickness
      ' One width for all segments, else 0.
      Dim WidAll() As Double = PlnDat.WidBeg.Concat(PlnDat.WidEnd).ToArray
      PlnDat.Width = If(VtxCnt > 0 AndAlso WidAll.All(Function(W) W = WidAll(0)), WidAll(0), 0)
    End Using
    Return True
  End Function

  ''' <summary>Adds a lightweight polyline made from the record (a 3D polyline when its vertices don't all share one elevation) to the space named (see MtextAddX); returns its handle, 0 when there is no such space.</summary>
  Public Function PolyAddX(ByVal SpcNam As String, ByVal PlnDat As DsPolylineX) As Long
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim SpcOid As ObjectId = SpaceOid(CurTrn, SpcNam)
      If SpcOid.IsNull Then Return 0
      Dim NewPln As Curve = GenDrawObjs.PolylineOf(PlnDat)
      If PlnDat.VtxPts IsNot Nothing AndAlso PlnDat.VtxPts.Any(Function(VtxPnt) VtxPnt.Z <> PlnDat.VtxPts(0).Z) Then NewPln = New Polyline3d(Poly3dType.SimplePoly, New Point3dCollection(PlnDat.VtxPts.Select(Function(VtxPnt) XYZ2P3D(VtxPnt)).ToArray), PlnDat.Closed)
      Dim SpcRec As BlockTableRecord = CurTrn.GetObject(SpcOid, OpenMode.ForWrite)
      SpcRec.AppendEntity(NewPln)
      CurTrn.AddNewlyCreatedDBObject(NewPln, True)
      LayerColorSet(NewPln, PlnDat.Layer, PlnDat.Color)
      If Not String.IsNullOrEmpty(PlnDat.Linetype) Then NewPln.Linetype = PlnDat.Linetype
      CurTrn.Commit()
      Return NewPln.Handle.Value
    End Using
  End Function

  ''' <summary>The extents of the object (its geometric extents) as the plug-in's extents record.</summary>
  Public Function ObjBoundingBoxX(ByVal CurDbs As Database, ByVal CurTrn As Transaction, ByVal CurOid As ObjectId) As DsExtents
    Dim ObjExt As Extents3d = CType(CurTrn.GetObject(CurOid, OpenMode.ForRead), Entity).GeometricExtents
    Dim RetExt As New DsExtents
    RetExt.Apply(P3D2XYZ(ObjExt.MinPoint))
    RetExt.Apply(P3D2XYZ(ObjExt.MaxPoint))
    Return RetExt
  End Function

  ''' <summary>The lower left and upper right corners of the handle's object; False when there is none or it has no extents.</summary>
  Public Function ObjBoundingBoxX(ByVal ObjHnd As Long, ByRef MinPnt As PointXYZ, ByRef MaxPnt As PointXYZ) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return False
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Try
        Dim ObjExt As Extents3d = CType(CurTrn.GetObject(CurOid, OpenMode.ForRead), Entity).GeometricExtents
        MinPnt = P3D2XYZ(ObjExt.MinPoint) : MaxPnt = P3D2XYZ(ObjExt.MaxPoint)
      Catch Exc As Teigha.Runtime.Exception
        Return False
      End Try
    End Using
    Return True
  End Function

  ''' <summary>Transforms the handle's object; False when there is none.</summary>
  Private Function ObjTransform(ByVal ObjHnd As Long, ByVal TrnMat As Matrix3d) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return False
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurEnt As Entity = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForWrite), Entity)
      If CurEnt Is Nothing Then Return False
      CurEnt.TransformBy(TrnMat)
      CurTrn.Commit()
    End Using
    Return True
  End Function

  ''' <summary>Moves the handle's object by the vector.</summary>
  Public Function ObjMoveX(ByVal ObjHnd As Long, ByVal OfsVec As PointXYZ) As Boolean
    Return ObjTransform(ObjHnd, Matrix3d.Displacement(New Vector3d(OfsVec.X, OfsVec.Y, OfsVec.Z)))
  End Function

  ''' <summary>Turns the handle's object about the centre by the angle (degrees, counter-clockwise).</summary>
  Public Function ObjRotateX(ByVal ObjHnd As Long, ByVal CenPnt As PointXYZ, ByVal RotDeg As Double) As Boolean
    Return ObjTransform(ObjHnd, Matrix3d.Rotation(RotDeg * Math.PI / 180, Vector3d.ZAxis, XYZ2P3D(CenPnt)))
  End Function

  ''' <summary>Erases the handle's object; False when there is none.</summary>
  Public Function ObjDeleteX(ByVal ObjHnd As Long) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return False
    ObjectErase(ActDbs, CurOid)
    Return True
  End Function

  ''' <summary>Copies the handle's object into the space named (see MtextAddX); returns the copy's handle, 0 when either is not there.</summary>
  Public Function ObjCloneX(ByVal ObjHnd As Long, ByVal SpcNam As String) As Long
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return 0
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim SpcOid As ObjectId = SpaceOid(CurTrn, SpcNam)
      Dim CurEnt As Entity = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForRead), Entity)
      If SpcOid.IsNull OrElse CurEnt Is Nothing Then Return 0
      Dim NewEnt As Entity = CurEnt.Clone
      Dim SpcRec As BlockTableRecord = CurTrn.GetObject(SpcOid, OpenMode.ForWrite)
      SpcRec.AppendEntity(NewEnt)
      CurTrn.AddNewlyCreatedDBObject(NewEnt, True)
      CurTrn.Commit()
      Return NewEnt.Handle.Value
    End Using
  End Function

  ''' <summary>The extended data kept by ObjXdataBackupX for ObjXdataRestoreX.</summary>
  Private XdaBak As ResultBuffer = Nothing

  ''' <summary>Keeps all the extended data of the handle's object (for ObjXdataRestoreX).</summary>
  Public Sub ObjXdataBackupX(ByVal ObjHnd As Long)
    XdaBak = Nothing
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Exit Sub
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      XdaBak = CurTrn.GetObject(CurOid, OpenMode.ForRead).XData
    End Using
  End Sub

  ''' <summary>Gives the handle's object the extended data kept by the last ObjXdataBackupX.</summary>
  Public Sub ObjXdataRestoreX(ByVal ObjHnd As Long)
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull OrElse XdaBak Is Nothing Then Exit Sub
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      CurTrn.GetObject(CurOid, OpenMode.ForWrite).XData = XdaBak
      CurTrn.Commit()
    End Using
  End Sub

  ''' <summary>The names of the applications whose extended data the handle's object carries.</summary>
  Public Function ObjXdataNamesX(ByVal ObjHnd As Long) As List(Of String)
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return New List(Of String)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurEnt As Entity = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForRead), Entity)
      If CurEnt Is Nothing Then Return New List(Of String)
      Return SupExtEntity.XdataNames(CurEnt)
    End Using
  End Function

  ''' <summary>The selection filter (object types) of objects with points along them: lines, arcs, circles, polylines, splines, ellipses.</summary>
  Public Function ObjPointsLinear() As String
    Return "LINE,ARC,CIRCLE,LWPOLYLINE,POLYLINE,SPLINE,ELLIPSE"
  End Function

  ''' <summary>The selection filter (object types) of objects placed at one point: points, blocks, texts.</summary>
  Public Function ObjPointsNodal() As String
    Return "POINT,INSERT,TEXT,MTEXT"
  End Function

  ''' <summary>The selection filter (object types) of objects measured along by ObjPointsAtDistX: lines, arcs, lightweight polylines.</summary>
  Public Function ObjPointsStr() As String
    Return "LINE,ARC,LWPOLYLINE"
  End Function

  ''' <summary>
  ''' The defining points of the entity: a line's ends, an arc's ends, a circle's centre, a polyline's
  ''' vertices, a spline's fit (else control) points, a face's or solid's corners, a point's, text's or
  ''' block's place.
  ''' </summary>
  Private Function EntPoints(ByVal CurTrn As Transaction, ByVal CurEnt As Entity) As List(Of Point3d)
    Dim RetLst As New List(Of Point3d)
    Select Case True
      Case TypeOf CurEnt Is Line
        RetLst.Add(CType(CurEnt, Line).StartPoint) : RetLst.Add(CType(CurEnt, Line).EndPoint)
      Case TypeOf CurEnt Is Arc
        RetLst.Add(CType(CurEnt, Arc).StartPoint) : RetLst.Add(CType(CurEnt, Arc).EndPoint)
      Case TypeOf CurEnt Is Circle
        RetLst.Add(CType(CurEnt, Circle).Center)
      Case TypeOf CurEnt Is Polyline
        Dim CurPln As Polyline = CType(CurEnt, Polyline)
        For VtxIdx As Integer = 0 To CurPln.NumberOfVertices - 1
          RetLst.Add(CurPln.GetPoint3dAt(VtxIdx))
        Next
      Case TypeOf CurEnt Is Spline
        Dim CurSpl As Spline = CType(CurEnt, Spline)
        If CurSpl.HasFitData Then
          For VtxIdx As Integer = 0 To CurSpl.NumFitPoints - 1
            RetLst.Add(CurSpl.GetFitPointAt(VtxIdx))
          Next
        Else
          For VtxIdx As Integer = 0 To CurSpl.NumControlPoints - 1
            RetLst.Add(CurSpl.GetControlPointAt(VtxIdx))
          Next
        End If
      Case TypeOf CurEnt Is Face
        For VtxIdx As Short = 0 To 3
          RetLst.Add(CType(CurEnt, Face).GetVertexAt(VtxIdx))
        Next
      Case TypeOf CurEnt Is Solid
        For VtxIdx As Short = 0 To 3
          RetLst.Add(CType(CurEnt, Solid).GetPointAt(VtxIdx))
        Next
      Case TypeOf CurEnt Is DBPoint
        RetLst.Add(CType(CurEnt, DBPoint).Position)
      Case TypeOf CurEnt Is DBText
        RetLst.Add(CType(CurEnt, DBText).Position)
      Case TypeOf CurEnt Is MText
        RetLst.Add(CType(CurEnt, MText).Location)
      Case TypeOf CurEnt Is BlockReference
        RetLst.Add(CType(CurEnt, BlockReference).Position)
    End Select
    Return RetLst
  End Function

  ''' <summary>All the defining points of the object (see EntPoints), whatever PntIdx (the callers' -1 or 0).</summary>
  Public Function ObjPointsGetX(ByVal CurDbs As Database, ByVal CurTrn As Transaction, ByVal CurOid As ObjectId, ByVal PntIdx As Integer) As Point3dCollection
    Dim RetCol As New Point3dCollection
    For Each CurPnt As Point3d In EntPoints(CurTrn, CurTrn.GetObject(CurOid, OpenMode.ForRead))
      RetCol.Add(CurPnt)
    Next
    Return RetCol
  End Function

  ''' <summary>All the defining points of the handle's object (see EntPoints), whatever PntIdx (the callers' -1 or 0); empty when there is none.</summary>
  Public Function ObjPointsGetX(ByVal ObjHnd As Long, ByVal PntIdx As Integer) As List(Of PointXYZ)
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return New List(Of PointXYZ)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurEnt As Entity = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForRead), Entity)
      If CurEnt Is Nothing Then Return New List(Of PointXYZ)
      Return P3D2XYZ(EntPoints(CurTrn, CurEnt))
    End Using
  End Function

  ''' <summary>
  ''' The points at the distances along the handle's line, arc or lightweight polyline from its start
  ''' (a distance past the end gives the end); empty for other objects.
  ''' </summary>
  Public Function ObjPointsAtDistX(ByVal ObjHnd As Long, ByVal DstLst As List(Of Double)) As List(Of PointXYZ)
    Dim RetLst As New List(Of PointXYZ)
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return RetLst
    ' The object as pieces: each a start point, an end point and a bulge (0 for straight).
    Dim PcsLst As New List(Of Tuple(Of Point3d, Point3d, Double))
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurEnt As Entity = CurTrn.GetObject(CurOid, OpenMode.ForRead)
      Select Case True
        Case TypeOf CurEnt Is Line
          PcsLst.Add(Tuple.Create(CType(CurEnt, Line).StartPoint, CType(CurEnt, Line).EndPoint, 0.0))
        Case TypeOf CurEnt Is Arc
          Dim CurArc As Arc = CType(CurEnt, Arc)
          Dim ArcSwp As Double = CurArc.EndAngle - CurArc.StartAngle
          If ArcSwp <= 0 Then ArcSwp += 2 * Math.PI
          PcsLst.Add(Tuple.Create(CurArc.StartPoint, CurArc.EndPoint, Math.Tan(ArcSwp / 4)))
        Case TypeOf CurEnt Is Polyline
          Dim CurPln As Polyline = CType(CurEnt, Polyline)
          Dim SegCnt As Integer = If(CurPln.Closed, CurPln.NumberOfVertices, CurPln.NumberOfVertices - 1)
          For SegIdx As Integer = 0 To SegCnt - 1
            PcsLst.Add(Tuple.Create(CurPln.GetPoint3dAt(SegIdx), CurPln.GetPoint3dAt((SegIdx + 1) Mod CurPln.NumberOfVertices), CurPln.GetBulgeAt(SegIdx)))
          Next
        Case Else
          Return RetLst
      End Select
    End Using
    For Each CurDst As Double In DstLst
      Dim RemDst As Double = Math.Max(0, CurDst)
      Dim AtPnt As Point3d = PcsLst(PcsLst.Count - 1).Item2
      For Each CurPce In PcsLst
        Dim BegPnt As Point3d = CurPce.Item1, EndPnt As Point3d = CurPce.Item2
        Dim ChdLen As Double = BegPnt.DistanceTo(EndPnt)
        If CurPce.Item3 = 0 Then
          If RemDst <= ChdLen Then
            AtPnt = If(ChdLen = 0, BegPnt, BegPnt + BegPnt.GetVectorTo(EndPnt) * (RemDst / ChdLen))
            Exit For
          End If
          RemDst -= ChdLen
        Else
          ' An arc of sweep 4 atan(bulge) through both ends; its centre lies off the chord's middle.
          Dim ArcSwp As Double = 4 * Math.Atan(CurPce.Item3)
          Dim ArcRad As Double = ChdLen / (2 * Math.Sin(Math.Abs(ArcSwp) / 2))
          Dim ArcLen As Double = ArcRad * Math.Abs(ArcSwp)
          If RemDst <= ArcLen Then
            Dim MidPnt As New Point3d((BegPnt.X + EndPnt.X) / 2, (BegPnt.Y + EndPnt.Y) / 2, BegPnt.Z)
            Dim NrmVec As New Vector3d(-(EndPnt.Y - BegPnt.Y) / ChdLen, (EndPnt.X - BegPnt.X) / ChdLen, 0)
            Dim CenPnt As Point3d = MidPnt + NrmVec * (ArcRad * Math.Cos(ArcSwp / 2) * Math.Sign(CurPce.Item3))
            Dim BegAng As Double = Math.Atan2(BegPnt.Y - CenPnt.Y, BegPnt.X - CenPnt.X) + Math.Sign(ArcSwp) * RemDst / ArcRad
            AtPnt = New Point3d(CenPnt.X + ArcRad * Math.Cos(BegAng), CenPnt.Y + ArcRad * Math.Sin(BegAng), BegPnt.Z)
            Exit For
          End If
          RemDst -= ArcLen
        End If
      Next
      RetLst.Add(P3D2XYZ(AtPnt))
    Next
    Return RetLst
  End Function

  ''' <summary>
  ''' The colour as one number: an index colour (0 by block - 256 by layer) is its index; a true colour
  ''' is the negative of its RGB value (red * 65536 + green * 256 + blue) less one.
  ''' </summary>
  Public Function Color2Value(ByVal CurCol As Color) As Int32
    If CurCol.ColorMethod = ColorMethod.ByColor Then Return -(CInt(CurCol.Red) * 65536 + CInt(CurCol.Green) * 256 + CInt(CurCol.Blue)) - 1
    Return CurCol.ColorIndex
  End Function

  ''' <summary>
  ''' The colour of the number (see Color2Value). The dialogs keep an index colour negated (AnnBackMask:
  ''' "1" is kept as -1) and a true colour as its RGB value (String2Index of "R,G,B"): -1 to -256 are
  ''' index colours and a number above 256 an RGB value, beside Color2Value's own numbers.
  ''' </summary>
  Public Function Value2Color(ByVal ColVal As Long) As Color
    If ColVal < 0 AndAlso ColVal >= -256 Then ColVal = -ColVal
    If ColVal > 256 Then
      Return Color.FromRgb(CByte((ColVal \ 65536) And 255), CByte((ColVal \ 256) And 255), CByte(ColVal And 255))
    End If
    If ColVal < 0 Then
      Dim RgbVal As Long = -ColVal - 1
      Return Color.FromRgb(CByte((RgbVal \ 65536) And 255), CByte((RgbVal \ 256) And 255), CByte(RgbVal And 255))
    End If
    If ColVal = 0 Then Return Color.FromColorIndex(ColorMethod.ByBlock, 0)
    If ColVal = 256 Then Return Color.FromColorIndex(ColorMethod.ByLayer, 256)
    Return Color.FromColorIndex(ColorMethod.ByAci, CShort(ColVal))
  End Function

  ''' <summary>The screen colour of the number (see Color2Value): an index colour's RGB in the host's palette.</summary>
  Public Function Value2System(ByVal ColVal As Long) As System.Drawing.Color
    Return Value2Color(ColVal).ColorValue
  End Function
  ''' <summary>The named dictionary under the drawing's named objects; Nothing when it is not there and Make is False.</summary>
  Private Function XRecordDict(ByVal CurTrn As Transaction, ByVal DicNam As String, ByVal Make As Boolean) As DBDictionary
    Dim NodDic As DBDictionary = CurTrn.GetObject(ActDbs.NamedObjectsDictionaryId, OpenMode.ForRead)
    If NodDic.Contains(DicNam) Then Return CurTrn.GetObject(NodDic.GetAt(DicNam), OpenMode.ForWrite)
    If Not Make Then Return Nothing
    NodDic.UpgradeOpen()
    Dim NewDic As New DBDictionary
    NodDic.SetAt(DicNam, NewDic)
    CurTrn.AddNewlyCreatedDBObject(NewDic, True)
    Return NewDic
  End Function

  ''' <summary>Removes the named dictionary of records (see XRecordSetX) from the active drawing, with all its records.</summary>
  Public Sub XRecordPurgeX(ByVal DicNam As String)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim NodDic As DBDictionary = CurTrn.GetObject(ActDbs.NamedObjectsDictionaryId, OpenMode.ForWrite)
      If NodDic.Contains(DicNam) Then
        CurTrn.GetObject(NodDic.GetAt(DicNam), OpenMode.ForWrite).Erase()
        NodDic.Remove(DicNam)
      End If
      CurTrn.Commit()
    End Using
  End Sub

  ''' <summary>Writes the record of the key (group codes and values) into the named dictionary of the active drawing, made when missing; it replaces a record of that key.</summary>
  Public Sub XRecordSetX(ByVal DicNam As String, ByVal RecKey As String, ByVal TypCod() As Short, ByVal ValStr() As String)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim RecDic As DBDictionary = XRecordDict(CurTrn, DicNam, True)
      Dim ResBuf As New ResultBuffer
      For ValIdx As Integer = 0 To TypCod.Length - 1
        ResBuf.Add(New TypedValue(TypCod(ValIdx), ValStr(ValIdx)))
      Next
      Dim NewRec As New Xrecord
      NewRec.Data = ResBuf
      If RecDic.Contains(RecKey) Then CurTrn.GetObject(RecDic.GetAt(RecKey), OpenMode.ForWrite).Erase()
      RecDic.SetAt(RecKey, NewRec)
      CurTrn.AddNewlyCreatedDBObject(NewRec, True)
      CurTrn.Commit()
    End Using
  End Sub

  ''' <summary>The keys of the records in the named dictionary of the active drawing; empty when it is not there.</summary>
  Public Function XRecordKeysX(ByVal DicNam As String) As List(Of String)
    Dim RetLst As New List(Of String)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim RecDic As DBDictionary = XRecordDict(CurTrn, DicNam, False)
      If RecDic IsNot Nothing Then
        For Each DicEnt As DBDictionaryEntry In RecDic
          RetLst.Add(DicEnt.Key)
        Next
      End If
    End Using
    Return RetLst
  End Function

  ''' <summary>Reads the record of the key from the named dictionary of the active drawing: its group codes and values; False when there is none.</summary>
  Public Function XRecordGetX(ByVal DicNam As String, ByVal RecKey As String, ByRef TypCod() As Short, ByRef ValStr() As Object) As Boolean
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim RecDic As DBDictionary = XRecordDict(CurTrn, DicNam, False)
      If RecDic Is Nothing OrElse Not RecDic.Contains(RecKey) Then Return False
      Dim CurRec As Xrecord = TryCast(CurTrn.GetObject(RecDic.GetAt(RecKey), OpenMode.ForRead), Xrecord)
      If CurRec Is Nothing Then Return False
      Dim TypVal() As TypedValue = CurRec.Data.AsArray
      TypCod = TypVal.Select(Function(T) T.TypeCode).ToArray
      ValStr = TypVal.Select(Function(T) T.Value).ToArray
    End Using
    Return True
  End Function

  ''' <summary>Makes sure the drawing has the layer (made with the defaults when missing); returns its name.</summary>
  Public Function LayerCheckAddX(ByVal LayNam As String) As String
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      LayerCheckOidX(ActDbs, CurTrn, LayNam)
      CurTrn.Commit()
    End Using
    Return LayNam
  End Function

  ''' <summary>The handle of the multiline text in the dimension's block; -1 when there is none (or the object is no dimension).</summary>
  Public Function DimGetMtextX(ByVal ObjHnd As Long) As Long
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return -1
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurDim As Dimension = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForRead), Dimension)
      If CurDim Is Nothing OrElse CurDim.DimBlockId.IsNull Then Return -1
      Dim DimBlk As BlockTableRecord = CurTrn.GetObject(CurDim.DimBlockId, OpenMode.ForRead)
      For Each EntOid As ObjectId In DimBlk
        If TypeOf CurTrn.GetObject(EntOid, OpenMode.ForRead) Is MText Then Return EntOid.Handle.Value
      Next
    End Using
    Return -1
  End Function
  ''' <summary>
  ''' The selection filter (group 2) of the named block's references: its name and those of its
  ''' anonymous copies (dynamic references), the "*" written "`*": "DOOR,`*U12".
  ''' </summary>
  Public Function BlockNames(ByVal BlkNam As String) As String
    Dim RetLst As New List(Of String) From {BlkNam}
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim BlkRec As BlockTableRecord = BlockRecByName(ActDbs, BlkNam, OpenMode.ForRead)
      If BlkRec Is Nothing Then Return BlkNam
      Dim BlkTbl As BlockTable = CurTrn.GetObject(ActDbs.BlockTableId, OpenMode.ForRead)
      For Each BlkOid As ObjectId In BlkTbl
        Dim AnoRec As BlockTableRecord = CurTrn.GetObject(BlkOid, OpenMode.ForRead)
        If AnoRec.IsAnonymous AndAlso Not AnoRec.IsLayout Then
          For Each EntOid As ObjectId In ModelSpace(ActDbs, OpenMode.ForRead)
            Dim BlkRef As BlockReference = TryCast(CurTrn.GetObject(EntOid, OpenMode.ForRead), BlockReference)
            If BlkRef IsNot Nothing AndAlso BlkRef.BlockTableRecord = AnoRec.ObjectId AndAlso BlkRef.DynamicBlockTableRecord = BlkRec.ObjectId Then
              RetLst.Add("`" & AnoRec.Name) : Exit For
            End If
          Next
        End If
      Next
    End Using
    Return String.Join(",", RetLst)
  End Function
  ''' <summary>Makes the objects of the handles the editor's current (pick-first) selection.</summary>
  Public Sub ObjSelectX(ByVal HndLst As List(Of Long))
    ActEdt.SetImpliedSelection(HndLst.Select(Function(H) HndOid(H)).Where(Function(I) Not I.IsNull).ToArray)
  End Sub
  ''' <summary>Writes the named block of the active drawing to a drawing file of its own (its entities in model space); False when there is no such block.</summary>
  Public Function BlockWriteX(ByVal BlkNam As String, ByVal FilNam As String) As Boolean
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim BlkRec As BlockTableRecord = BlockRecByName(ActDbs, BlkNam, OpenMode.ForRead)
      If BlkRec Is Nothing Then Return False
      Using NewDbs As Database = ActDbs.Wblock(BlkRec.ObjectId)
        NewDbs.SaveAs(FilNam, DwgVersion.Current)
      End Using
    End Using
    Return True
  End Function
  ''' <summary>The corners of the multiline text's box: lower left, upper left, upper right, lower right.</summary>
  Public Function MtextRectangleX(ByVal CurMtx As MText) As List(Of PointXYZ)
    Dim BoxExt As Extents3d = CurMtx.GeometricExtents
    Dim MinPnt As Point3d = BoxExt.MinPoint, MaxPnt As Point3d = BoxExt.MaxPoint
    Return New List(Of PointXYZ) From {New PointXYZ(MinPnt.X, MinPnt.Y, MinPnt.Z), New PointXYZ(MinPnt.X, MaxPnt.Y, MinPnt.Z),
      New PointXYZ(MaxPnt.X, MaxPnt.Y, MinPnt.Z), New PointXYZ(MaxPnt.X, MinPnt.Y, MinPnt.Z)}
  End Function
  ''' <summary>Fills the multiline text from the single-line text: its words, place (bottom left at the text's position), height, turn, style, layer and colour.</summary>
  Public Sub MtextFromTextX(ByVal CurTxt As DBText, ByVal NewMtx As MText)
    NewMtx.Contents = CurTxt.TextString
    NewMtx.Attachment = AttachmentPoint.BottomLeft
    NewMtx.Location = CurTxt.Position
    NewMtx.TextHeight = CurTxt.Height
    NewMtx.Rotation = CurTxt.Rotation
    NewMtx.TextStyleId = CurTxt.TextStyleId
    NewMtx.Width = 0
    NewMtx.Layer = CurTxt.Layer
    NewMtx.Color = CurTxt.Color
  End Sub
  ''' <summary>
  ''' Groups texts and multiline texts that stand near each other: two join when the gap between
  ''' their boxes is at most DstFac times the taller text's height. Each group is in reading order
  ''' (top to bottom, then left to right), the groups in the order of their first text.
  ''' </summary>
  Public Function MultipleClusters(ByVal OidLst As List(Of ObjectId), ByVal DstFac As Double) As List(Of List(Of ObjectId))
    Dim ExtLst As New List(Of Extents3d)
    Dim HgtLst As New List(Of Double)
    For Each CurOid As ObjectId In OidLst
      Dim CurEnt As Entity = CurOid.GetObject(OpenMode.ForRead)
      ExtLst.Add(CurEnt.GeometricExtents)
      HgtLst.Add(If(TypeOf CurEnt Is MText, CType(CurEnt, MText).TextHeight, If(TypeOf CurEnt Is DBText, CType(CurEnt, DBText).Height, 0)))
    Next
    Dim GrpIdx As New List(Of Integer)(Enumerable.Repeat(-1, OidLst.Count))
    Dim RetLst As New List(Of List(Of Integer))
    For Idx As Integer = 0 To OidLst.Count - 1
      If GrpIdx(Idx) >= 0 Then Continue For
      Dim CurGrp As New List(Of Integer) From {Idx}
      GrpIdx(Idx) = RetLst.Count
      Dim Nxt As Integer = 0
      While Nxt < CurGrp.Count
        Dim Src As Integer = CurGrp(Nxt)
        For Tst As Integer = 0 To OidLst.Count - 1
          If GrpIdx(Tst) >= 0 Then Continue For
          Dim GapX As Double = Math.Max(0, Math.Max(ExtLst(Tst).MinPoint.X - ExtLst(Src).MaxPoint.X, ExtLst(Src).MinPoint.X - ExtLst(Tst).MaxPoint.X))
          Dim GapY As Double = Math.Max(0, Math.Max(ExtLst(Tst).MinPoint.Y - ExtLst(Src).MaxPoint.Y, ExtLst(Src).MinPoint.Y - ExtLst(Tst).MaxPoint.Y))
          If Math.Sqrt(GapX * GapX + GapY * GapY) <= DstFac * Math.Max(HgtLst(Src), HgtLst(Tst)) Then
            GrpIdx(Tst) = RetLst.Count
            CurGrp.Add(Tst)
          End If
        Next
        Nxt += 1
      End While
      RetLst.Add(CurGrp)
    Next
    Return RetLst.Select(Function(Grp) Grp.OrderByDescending(Function(I) ExtLst(I).MaxPoint.Y).ThenBy(Function(I) ExtLst(I).MinPoint.X).Select(Function(I) OidLst(I)).ToList).ToList
  End Function
  ''' <summary>Breaks the block reference of the handle into its objects, added to the space that holds it (the reference stays); False when it is no block reference.</summary>
  Public Function InsertExplodeX(ByVal ObjHnd As Long) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Return False
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim BlkRef As BlockReference = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForRead), BlockReference)
      If BlkRef Is Nothing Then Return False
      Dim SpcRec As BlockTableRecord = CurTrn.GetObject(BlkRef.BlockId, OpenMode.ForWrite)
      For Each ExpEnt As Entity In SupExtBlockRef.ExplodedObjects(BlkRef, False)
        SpcRec.AppendEntity(ExpEnt)
        CurTrn.AddNewlyCreatedDBObject(ExpEnt, True)
      Next
      CurTrn.Commit()
    End Using
    Return True
  End Function
  ''' <summary>Erases every reference to the named block in the active drawing.</summary>
  Public Sub InsertDeleteAll(ByVal BlkNam As String)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim BlkRec As BlockTableRecord = BlockRecByName(ActDbs, BlkNam, OpenMode.ForRead)
      If BlkRec Is Nothing Then Return
      For Each RefOid As ObjectId In BlkRec.GetBlockReferenceIds(True, False)
        CurTrn.GetObject(RefOid, OpenMode.ForWrite).Erase()
      Next
      CurTrn.Commit()
    End Using
  End Sub
  ''' <summary>Erases the named block from the active drawing when nothing refers to it.</summary>
  Public Sub BlockPurgeX(ByVal BlkNam As String)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim BlkRec As BlockTableRecord = BlockRecByName(ActDbs, BlkNam, OpenMode.ForRead)
      If BlkRec Is Nothing Then Return
      Dim PrgCol As New ObjectIdCollection(New ObjectId() {BlkRec.ObjectId})
      ActDbs.Purge(PrgCol)
      If PrgCol.Count > 0 Then CurTrn.GetObject(BlkRec.ObjectId, OpenMode.ForWrite).Erase()
      CurTrn.Commit()
    End Using
  End Sub
  ''' <summary>The lower left and upper right corners of the named block's objects (block units); empty when there is no such block or nothing in it has extents.</summary>
  Public Function BlockExtentsX(ByVal BlkNam As String) As List(Of PointXYZ)
    Dim BlkExt As New DsExtents
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim BlkRec As BlockTableRecord = BlockRecByName(ActDbs, BlkNam, OpenMode.ForRead)
      If BlkRec Is Nothing Then Return New List(Of PointXYZ)
      For Each EntOid As ObjectId In BlkRec
        Try
          Dim ObjExt As Extents3d = CType(CurTrn.GetObject(EntOid, OpenMode.ForRead), Entity).GeometricExtents
          BlkExt.Apply(P3D2XYZ(ObjExt.MinPoint))
          BlkExt.Apply(P3D2XYZ(ObjExt.MaxPoint))
        Catch Exc As Teigha.Runtime.Exception
        End Try
      Next
    End Using
    If Not BlkExt.IsValid Then Return New List(Of PointXYZ)
    Return New List(Of PointXYZ) From {BlkExt.MinPnt, BlkExt.MaxPnt}
  End Function
  ''' <summary>
  ''' The layer's settings into LayInf: Color is the index (0-256) or, for a true colour, its OLE
  ''' value; Lineweight the weight (hundredths of a millimetre, or -1/-2/-3); Transparency the percent.
  ''' False when the drawing has no layer of the name.
  ''' </summary>
  Public Function LayerGetX(ByVal LayNam As String, ByRef LayInf As GenTypeDef.DsLayerX) As Boolean
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim LayTbl As LayerTable = CurTrn.GetObject(ActDbs.LayerTableId, OpenMode.ForRead)
      If Not LayTbl.Has(LayNam) Then Return False
      Dim LayRec As LayerTableRecord = CurTrn.GetObject(LayTbl(LayNam), OpenMode.ForRead)
      LayInf.Name = LayRec.Name
      If LayRec.Color.ColorMethod = ColorMethod.ByColor Then
        LayInf.Color = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.FromArgb(LayRec.Color.Red, LayRec.Color.Green, LayRec.Color.Blue))
      Else
        LayInf.Color = LayRec.Color.ColorIndex
      End If
      LayInf.ColorName = LayRec.Color.ColorName
      LayInf.Description = LayRec.Description
      LayInf.IsFrozen = LayRec.IsFrozen
      LayInf.IsLocked = LayRec.IsLocked
      LayInf.IsOff = LayRec.IsOff
      LayInf.IsPlottable = LayRec.IsPlottable
      LayInf.IsUsed = LayRec.IsUsed
      LayInf.Linetype = If(LayRec.LinetypeObjectId.IsNull, "Continuous", CType(CurTrn.GetObject(LayRec.LinetypeObjectId, OpenMode.ForRead), LinetypeTableRecord).Name)
      LayInf.Lineweight = CInt(LayRec.LineWeight)
      LayInf.PlotStyle = LayRec.PlotStyleName
      LayInf.Transparency = If(LayRec.Transparency.IsByAlpha, CShort(100 - Math.Round(LayRec.Transparency.Alpha / 255 * 100)), 0S)
      CurTrn.Commit()
    End Using
    Return True
  End Function
  ''' <summary>Whether the drawing's layer of the name is locked (False when there is none).</summary>
  Public Function LayerLockedX(ByVal LayNam As String) As Boolean
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim LayTbl As LayerTable = CurTrn.GetObject(ActDbs.LayerTableId, OpenMode.ForRead)
      If Not LayTbl.Has(LayNam) Then Return False
      Return CType(CurTrn.GetObject(LayTbl(LayNam), OpenMode.ForRead), LayerTableRecord).IsLocked
    End Using
  End Function
  ''' <summary>Evaluates again the field of the object's text (the object shows the new value); objects without one are left.</summary>
  Public Sub ObjFieldUpdateX(ByVal ObjHnd As Long)
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull Then Exit Sub
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurEnt As Entity = TryCast(CurTrn.GetObject(CurOid, OpenMode.ForWrite), Entity)
      If CurEnt IsNot Nothing AndAlso CurEnt.HasFields Then
        Dim ExtDic As DBDictionary = CurTrn.GetObject(CurEnt.ExtensionDictionary, OpenMode.ForRead)
        Dim FldDic As DBDictionary = CurTrn.GetObject(ExtDic.GetAt("ACAD_FIELD"), OpenMode.ForRead)
        CType(CurTrn.GetObject(FldDic.GetAt("TEXT"), OpenMode.ForWrite), Field).Evaluate()
      End If
      CurTrn.Commit()
    End Using
  End Sub
  ''' <summary>Writes the record's vertices (with bulges and widths for a lightweight polyline) and closure back into the handle's polyline or 3D polyline; False when there is none.</summary>
  Public Function PolyUpdateX(ByVal ObjHnd As Long, ByVal PlnDat As DsPolylineX) As Boolean
    Dim CurOid As ObjectId = HndOid(ObjHnd)
    If CurOid.IsNull OrElse PlnDat.VtxPts Is Nothing Then Return False
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      Dim CurEnt As Entity = CurTrn.GetObject(CurOid, OpenMode.ForWrite)
      If TypeOf CurEnt Is Polyline Then
        Dim CurPln As Polyline = CurEnt
        Dim NewPln As Polyline = GenDrawObjs.PolylineOf(PlnDat)
        Do While CurPln.NumberOfVertices > 0
          CurPln.RemoveVertexAt(CurPln.NumberOfVertices - 1)
        Loop
        For VtxIdx As Integer = 0 To NewPln.NumberOfVertices - 1
          CurPln.AddVertexAt(VtxIdx, NewPln.GetPoint2dAt(VtxIdx), NewPln.GetBulgeAt(VtxIdx), NewPln.GetStartWidthAt(VtxIdx), NewPln.GetEndWidthAt(VtxIdx))
        Next
        CurPln.Elevation = NewPln.Elevation
        CurPln.Closed = PlnDat.Closed
      ElseIf TypeOf CurEnt Is Polyline3d Then
        Dim CurPl3 As Polyline3d = CurEnt
        Dim VtxIds As List(Of ObjectId) = CurPl3.Cast(Of ObjectId).ToList
        For VtxIdx As Integer = 0 To Math.Max(VtxIds.Count, PlnDat.VtxPts.Length) - 1
          Dim VtxPos As Point3d = If(VtxIdx < PlnDat.VtxPts.Length, O2N(PlnDat.VtxPts(VtxIdx)), Point3d.Origin)
          If VtxIdx >= VtxIds.Count Then
            Dim NewVtx As New PolylineVertex3d(VtxPos)
            CurPl3.AppendVertex(NewVtx)
            CurTrn.AddNewlyCreatedDBObject(NewVtx, True)
          ElseIf VtxIdx >= PlnDat.VtxPts.Length Then
            CurTrn.GetObject(VtxIds(VtxIdx), OpenMode.ForWrite).Erase()
          Else
            CType(CurTrn.GetObject(VtxIds(VtxIdx), OpenMode.ForWrite), PolylineVertex3d).Position = VtxPos
          End If
        Next
        CurPl3.Closed = PlnDat.Closed
      Else
        Return False
      End If
      CurTrn.Commit()
    End Using
    Return True
  End Function
  ''' <summary>A temporary cross marker in the colour index given, 10 pixels across, at the point.</summary>
  Public Sub GrMarker(ByVal MrkPnt As Point3d, ByVal ClrIdx As Integer)
    Dim CurEdt As Editor = SupExtEditor.ActEdt
    Dim RadDis As Double = 5 * CurEdt.GetCurrentView.Height / Math.Max(Bricscad.ApplicationServices.Application.MainWindow.GetSize.Height, 1)
    CurEdt.DrawVector(MrkPnt + New Vector3d(-RadDis, -RadDis, 0), MrkPnt + New Vector3d(RadDis, RadDis, 0), ClrIdx, False)
    CurEdt.DrawVector(MrkPnt + New Vector3d(-RadDis, RadDis, 0), MrkPnt + New Vector3d(RadDis, -RadDis, 0), ClrIdx, False)
  End Sub
  ''' <summary>Gives the open entity the extended data of the arrays (the application's name, 1001, first), registering the application; it replaces that application's data.</summary>
  Public Sub XdataSet(ByVal CurEnt As Entity, ByVal XdpFlg() As Short, ByVal XdpVal() As String)
    RegAppAdd(CurEnt.Database, XdpVal(0))
    Dim ResBuf As New ResultBuffer
    For XdpIdx As Integer = 0 To XdpFlg.Length - 1
      ' A handle and a 32-bit number keep their kinds; the rest goes as text.
      Select Case XdpFlg(XdpIdx)
        Case DxfCode.ExtendedDataInteger32 : ResBuf.Add(New TypedValue(XdpFlg(XdpIdx), CInt(XdpVal(XdpIdx))))
        Case Else : ResBuf.Add(New TypedValue(XdpFlg(XdpIdx), XdpVal(XdpIdx)))
      End Select
    Next
    CurEnt.XData = ResBuf
  End Sub
  ''' <summary>The open entity's extended data of the application as arrays of group codes and values; False when it has none.</summary>
  Public Function XdataGet(ByVal CurEnt As Entity, ByVal AppNam As String, ByRef XdpFlg() As Short, ByRef XdpVal() As Object) As Boolean
    Dim ResBuf As ResultBuffer = CurEnt.GetXDataForApplication(AppNam)
    If ResBuf Is Nothing Then Return False
    Dim TypVal() As TypedValue = ResBuf.AsArray
    XdpFlg = TypVal.Select(Function(T) T.TypeCode).ToArray
    XdpVal = TypVal.Select(Function(T) T.Value).ToArray
    Return True
  End Function
End Module
