Imports System.Runtime.CompilerServices
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.GraphicsInterface
Imports Bricscad.ApplicationServices

''' <summary>
''' The plug-in's drawing support: the active database, its spaces, blocks, layers, line types,
''' text styles, registered applications and images, and erasing objects. Other names that the files
''' import for it (BricscadSupp.SupExtDatabase) point here.
''' </summary>
Public Module SupExtDatabase
  ''' <summary>The database of the active drawing.</summary>
  Public ReadOnly Property ActDbs As Database
    Get
      Return Application.DocumentManager.MdiActiveDocument.Database
    End Get
  End Property

  ''' <summary>The id of the named layer of the drawing, made (with the defaults) when it is not there.</summary>
  Public Function LayerCheckOidX(ByVal CurDbs As Database, ByVal CurTrn As Transaction, ByVal LayNam As String) As ObjectId
    Dim LayTbl As LayerTable = CurTrn.GetObject(CurDbs.LayerTableId, OpenMode.ForRead)
    If LayTbl.Has(LayNam) Then Return LayTbl(LayNam)
    LayTbl.UpgradeOpen()
    Dim LayRec As New LayerTableRecord
    LayRec.Name = LayNam
    Dim LayOid As ObjectId = LayTbl.Add(LayRec)
    CurTrn.AddNewlyCreatedDBObject(LayRec, True)
    Return LayOid
  End Function

  ''' <summary>The top transaction of the drawing, or a new one (OwnTrn True) that the caller commits.</summary>
  Private Function TrnOpen(ByVal CurDbs As Database, ByRef OwnTrn As Boolean) As Transaction
    Dim CurTrn As Transaction = CurDbs.TransactionManager.TopTransaction
    OwnTrn = CurTrn Is Nothing
    If OwnTrn Then CurTrn = CurDbs.TransactionManager.StartTransaction
    Return CurTrn
  End Function

  ''' <summary>Commits and ends the transaction when TrnOpen started it.</summary>
  Private Sub TrnClose(ByVal CurTrn As Transaction, ByVal OwnTrn As Boolean)
    If OwnTrn Then
      CurTrn.Commit()
      CurTrn.Dispose()
    End If
  End Sub

  ''' <summary>The id of the drawing's model space.</summary>
  Public Function ModelSpaceId(ByVal CurDbs As Database) As ObjectId
    Dim OwnTrn As Boolean
    Dim CurTrn As Transaction = TrnOpen(CurDbs, OwnTrn)
    Dim BlkTbl As BlockTable = CurTrn.GetObject(CurDbs.BlockTableId, OpenMode.ForRead)
    Dim MspOid As ObjectId = BlkTbl(BlockTableRecord.ModelSpace)
    TrnClose(CurTrn, OwnTrn)
    Return MspOid
  End Function

  ''' <summary>The drawing's model space, opened in the top transaction.</summary>
  Public Function ModelSpace(ByVal CurDbs As Database, ByVal OpnMod As OpenMode) As BlockTableRecord
    Return ModelSpaceId(CurDbs).GetObject(OpnMod)
  End Function

  ''' <summary>The named block definition opened in the top transaction; Nothing when the drawing has none of that name.</summary>
  Public Function BlockRecByName(ByVal CurDbs As Database, ByVal BlkNam As String, ByVal OpnMod As OpenMode) As BlockTableRecord
    Dim BlkTbl As BlockTable = CurDbs.BlockTableId.GetObject(OpenMode.ForRead)
    If String.IsNullOrEmpty(BlkNam) OrElse Not BlkTbl.Has(BlkNam) Then Return Nothing
    Return BlkTbl(BlkNam).GetObject(OpnMod)
  End Function

  ''' <summary>A new, empty block definition of the name (the existing one when the name is taken).</summary>
  Public Function BlockAdd(ByVal CurDbs As Database, ByVal BlkNam As String) As ObjectId
    Dim OwnTrn As Boolean
    Dim CurTrn As Transaction = TrnOpen(CurDbs, OwnTrn)
    Dim BlkTbl As BlockTable = CurTrn.GetObject(CurDbs.BlockTableId, OpenMode.ForRead)
    Dim BlkOid As ObjectId
    If BlkTbl.Has(BlkNam) Then
      BlkOid = BlkTbl(BlkNam)
    Else
      BlkTbl.UpgradeOpen()
      Dim BlkRec As New BlockTableRecord
      BlkRec.Name = BlkNam
      BlkOid = BlkTbl.Add(BlkRec)
      CurTrn.AddNewlyCreatedDBObject(BlkRec, True)
    End If
    TrnClose(CurTrn, OwnTrn)
    Return BlkOid
  End Function

  ''' <summary>A new anonymous block definition (*U1, *U2 ...), opened for write in the top transaction.</summary>
  Public Function BlockAddAnon(ByVal CurDbs As Database) As BlockTableRecord
    Dim BlkTbl As BlockTable = CurDbs.BlockTableId.GetObject(OpenMode.ForWrite)
    Dim AnoNum As Integer = 1
    While BlkTbl.Has("*U" & AnoNum)
      AnoNum += 1
    End While
    Dim BlkRec As New BlockTableRecord
    BlkRec.Name = "*U" & AnoNum
    BlkTbl.Add(BlkRec)
    CurDbs.TransactionManager.AddNewlyCreatedDBObject(BlkRec, True)
    Return BlkRec
  End Function

  ''' <summary>
  ''' The block definitions of the drawing, sorted by name, without model and paper spaces. IncAll adds
  ''' anonymous and external-reference blocks; AttOnly keeps only blocks that define attributes.
  ''' </summary>
  Private Function BlockRecs(ByVal CurDbs As Database, ByVal IncAll As Boolean, ByVal AttOnly As Boolean) As List(Of BlockTableRecord)
    Dim OwnTrn As Boolean
    Dim CurTrn As Transaction = TrnOpen(CurDbs, OwnTrn)
    Dim RetLst As New List(Of BlockTableRecord)
    For Each BlkOid As ObjectId In CType(CurTrn.GetObject(CurDbs.BlockTableId, OpenMode.ForRead), BlockTable)
      Dim BlkRec As BlockTableRecord = CurTrn.GetObject(BlkOid, OpenMode.ForRead)
      If BlkRec.IsLayout Then Continue For
      If Not IncAll AndAlso (BlkRec.IsAnonymous OrElse BlkRec.IsFromExternalReference OrElse BlkRec.IsDependent) Then Continue For
      If AttOnly AndAlso Not BlkRec.HasAttributeDefinitions Then Continue For
      RetLst.Add(BlkRec)
    Next
    TrnClose(CurTrn, OwnTrn)
    RetLst.Sort(Function(A, B) String.Compare(A.Name, B.Name, StringComparison.OrdinalIgnoreCase))
    Return RetLst
  End Function

  ''' <summary>The names of the drawing's blocks (see BlockRecs for IncAll and AttOnly).</summary>
  Public Function BlockList(ByVal CurDbs As Database, ByVal IncAll As Boolean, ByVal AttOnly As Boolean) As List(Of String)
    Return BlockRecs(CurDbs, IncAll, AttOnly).Select(Function(B) B.Name).ToList
  End Function

  ''' <summary>The drawing's blocks by name, each with its description (comments).</summary>
  Public Function BlockCommentDict(ByVal CurDbs As Database, ByVal IncAll As Boolean, ByVal AttOnly As Boolean) As Dictionary(Of String, String)
    Dim RetDic As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    For Each BlkRec As BlockTableRecord In BlockRecs(CurDbs, IncAll, AttOnly)
      RetDic(BlkRec.Name) = BlkRec.Comments
    Next
    Return RetDic
  End Function

  ''' <summary>The drawing's blocks by name, each with its id.</summary>
  Public Function BlockDictionary(ByVal CurDbs As Database, ByVal IncAll As Boolean, ByVal AttOnly As Boolean) As Dictionary(Of String, ObjectId)
    Dim RetDic As New Dictionary(Of String, ObjectId)(StringComparer.OrdinalIgnoreCase)
    For Each BlkRec As BlockTableRecord In BlockRecs(CurDbs, IncAll, AttOnly)
      RetDic(BlkRec.Name) = BlkRec.ObjectId
    Next
    Return RetDic
  End Function

  ''' <summary>The names of the drawing's layers, sorted; IncDep adds the layers of external references (name|layer).</summary>
  Public Function LayerList(ByVal CurDbs As Database, ByVal IncDep As Boolean) As List(Of String)
    Dim OwnTrn As Boolean
    Dim CurTrn As Transaction = TrnOpen(CurDbs, OwnTrn)
    Dim RetLst As New List(Of String)
    For Each LayOid As ObjectId In CType(CurTrn.GetObject(CurDbs.LayerTableId, OpenMode.ForRead), LayerTable)
      Dim LayRec As LayerTableRecord = CurTrn.GetObject(LayOid, OpenMode.ForRead)
      If IncDep OrElse Not LayRec.IsDependent Then RetLst.Add(LayRec.Name)
    Next
    TrnClose(CurTrn, OwnTrn)
    RetLst.Sort(StringComparer.OrdinalIgnoreCase)
    Return RetLst
  End Function

  ''' <summary>The id of the named layer, made when it is not there; a new layer takes the colour index ColIdx (1-255, otherwise white).</summary>
  Public Function LayerAdd(ByVal CurDbs As Database, ByVal LayNam As String, Optional ByVal ColIdx As Integer = -1) As ObjectId
    Dim OwnTrn As Boolean
    Dim CurTrn As Transaction = TrnOpen(CurDbs, OwnTrn)
    Dim LayTbl As LayerTable = CurTrn.GetObject(CurDbs.LayerTableId, OpenMode.ForRead)
    Dim LayOid As ObjectId
    If LayTbl.Has(LayNam) Then
      LayOid = LayTbl(LayNam)
    Else
      LayOid = LayerCheckOidX(CurDbs, CurTrn, LayNam)
      If ColIdx > 0 AndAlso ColIdx < 256 Then
        CType(CurTrn.GetObject(LayOid, OpenMode.ForWrite), LayerTableRecord).Color = Color.FromColorIndex(ColorMethod.ByAci, CShort(ColIdx))
      End If
    End If
    TrnClose(CurTrn, OwnTrn)
    Return LayOid
  End Function

  ''' <summary>The id of the named line type, added (without a pattern of dashes) when the drawing has none of that name.</summary>
  Public Function LtypeAdd(ByVal CurDbs As Database, ByVal LtpNam As String) As ObjectId
    Dim OwnTrn As Boolean
    Dim CurTrn As Transaction = TrnOpen(CurDbs, OwnTrn)
    Dim LtpTbl As LinetypeTable = CurTrn.GetObject(CurDbs.LinetypeTableId, OpenMode.ForRead)
    Dim LtpOid As ObjectId
    If LtpTbl.Has(LtpNam) Then
      LtpOid = LtpTbl(LtpNam)
    Else
      LtpTbl.UpgradeOpen()
      Dim LtpRec As New LinetypeTableRecord
      LtpRec.Name = LtpNam
      LtpOid = LtpTbl.Add(LtpRec)
      CurTrn.AddNewlyCreatedDBObject(LtpRec, True)
    End If
    TrnClose(CurTrn, OwnTrn)
    Return LtpOid
  End Function

  ''' <summary>The id of the named text style, made with the TrueType font given (bold, italic) when it is not there.</summary>
  Public Function StyleAdd(ByVal CurDbs As Database, ByVal StyNam As String, ByVal FntNam As String, ByVal FntBld As Boolean, ByVal FntItl As Boolean) As ObjectId
    Dim OwnTrn As Boolean
    Dim CurTrn As Transaction = TrnOpen(CurDbs, OwnTrn)
    Dim StyTbl As TextStyleTable = CurTrn.GetObject(CurDbs.TextStyleTableId, OpenMode.ForRead)
    Dim StyOid As ObjectId
    If StyTbl.Has(StyNam) Then
      StyOid = StyTbl(StyNam)
    Else
      StyTbl.UpgradeOpen()
      Dim StyRec As New TextStyleTableRecord
      StyRec.Name = StyNam
      StyRec.Font = New FontDescriptor(FntNam, FntBld, FntItl, 0, 0)
      StyOid = StyTbl.Add(StyRec)
      CurTrn.AddNewlyCreatedDBObject(StyRec, True)
    End If
    TrnClose(CurTrn, OwnTrn)
    Return StyOid
  End Function

  ''' <summary>Registers the application name (for extended data) unless the drawing has it.</summary>
  Public Sub RegAppAdd(ByVal CurDbs As Database, ByVal AppNam As String)
    Dim OwnTrn As Boolean
    Dim CurTrn As Transaction = TrnOpen(CurDbs, OwnTrn)
    Dim AppTbl As RegAppTable = CurTrn.GetObject(CurDbs.RegAppTableId, OpenMode.ForRead)
    If Not AppTbl.Has(AppNam) Then
      AppTbl.UpgradeOpen()
      Dim AppRec As New RegAppTableRecord
      AppRec.Name = AppNam
      AppTbl.Add(AppRec)
      CurTrn.AddNewlyCreatedDBObject(AppRec, True)
    End If
    TrnClose(CurTrn, OwnTrn)
  End Sub

  ''' <summary>Removes the registered application name from the drawing when it is there.</summary>
  Public Sub RegAppDel(ByVal CurDbs As Database, ByVal AppNam As String)
    Dim OwnTrn As Boolean
    Dim CurTrn As Transaction = TrnOpen(CurDbs, OwnTrn)
    Dim AppTbl As RegAppTable = CurTrn.GetObject(CurDbs.RegAppTableId, OpenMode.ForRead)
    If AppTbl.Has(AppNam) Then CurTrn.GetObject(AppTbl(AppNam), OpenMode.ForWrite).Erase()
    TrnClose(CurTrn, OwnTrn)
  End Sub

  ''' <summary>Erases the objects of the ids; ids that are null or erased already are passed over.</summary>
  <Extension()>
  Public Sub ObjectErase(ByVal CurDbs As Database, ByVal OidLst As IEnumerable(Of ObjectId))
    Dim OwnTrn As Boolean
    Dim CurTrn As Transaction = TrnOpen(CurDbs, OwnTrn)
    For Each CurOid As ObjectId In OidLst
      If CurOid.IsValid AndAlso Not CurOid.IsErased Then CurTrn.GetObject(CurOid, OpenMode.ForWrite, False, True).Erase()
    Next
    TrnClose(CurTrn, OwnTrn)
  End Sub

  ''' <summary>Erases the object of the id.</summary>
  <Extension()>
  Public Sub ObjectErase(ByVal CurDbs As Database, ByVal CurOid As ObjectId)
    ObjectErase(CurDbs, New ObjectId() {CurOid})
  End Sub

  ''' <summary>
  ''' The definition of the image file in the drawing's image dictionary (keyed by the file's name
  ''' without extension), loaded; made, with the dictionary, when the drawing has none for the file.
  ''' </summary>
  Public Function ImageLoad(ByVal CurDbs As Database, ByVal ImgFil As String) As RasterImageDef
    Dim OwnTrn As Boolean
    Dim CurTrn As Transaction = TrnOpen(CurDbs, OwnTrn)
    Dim DicOid As ObjectId = RasterImageDef.GetImageDictionary(CurDbs)
    If DicOid.IsNull Then DicOid = RasterImageDef.CreateImageDictionary(CurDbs)
    Dim ImgDic As DBDictionary = CurTrn.GetObject(DicOid, OpenMode.ForRead)
    Dim ImgDef As RasterImageDef = Nothing
    For Each DicEnt As DBDictionaryEntry In ImgDic
      Dim TstDef As RasterImageDef = TryCast(CurTrn.GetObject(DicEnt.Value, OpenMode.ForRead), RasterImageDef)
      If TstDef IsNot Nothing AndAlso String.Equals(IO.Path.GetFullPath(TstDef.SourceFileName), IO.Path.GetFullPath(ImgFil), StringComparison.OrdinalIgnoreCase) Then
        ImgDef = TstDef
        Exit For
      End If
    Next
    If ImgDef Is Nothing Then
      ImgDef = New RasterImageDef
      ImgDef.SourceFileName = ImgFil
      ImgDef.Load()
      Dim ImgKey As String = IO.Path.GetFileNameWithoutExtension(ImgFil)
      Dim KeyNum As Integer = 1
      While ImgDic.Contains(ImgKey)
        KeyNum += 1
        ImgKey = IO.Path.GetFileNameWithoutExtension(ImgFil) & "(" & KeyNum & ")"
      End While
      ImgDic.UpgradeOpen()
      ImgDic.SetAt(ImgKey, ImgDef)
      CurTrn.AddNewlyCreatedDBObject(ImgDef, True)
    ElseIf Not ImgDef.IsLoaded Then
      ImgDef.UpgradeOpen()
      ImgDef.Load()
    End If
    TrnClose(CurTrn, OwnTrn)
    Return ImgDef
  End Function

  ''' <summary>The attribute tags of the named block, in its order; empty when the drawing has no such block.</summary>
  Public Function BlockAttrTags(ByVal CurDbs As Database, ByVal BlkNam As String) As List(Of String)
    Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
      Dim BlkRec As BlockTableRecord = BlockRecByName(CurDbs, BlkNam, OpenMode.ForRead)
      If BlkRec Is Nothing Then Return New List(Of String)
      Return SupExtBlockRec.TagList(BlkRec)
    End Using
  End Function

  ''' <summary>
  ''' The drawing's text styles by upper-case name; IncDep also takes the styles of attached
  ''' references (names with "|").
  ''' </summary>
  Public Function StyleDictionary(ByVal CurDbs As Database, ByVal IncDep As Boolean) As Dictionary(Of String, ObjectId)
    Dim RetDic As New Dictionary(Of String, ObjectId)
    Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
      Dim StyTbl As TextStyleTable = CurTrn.GetObject(CurDbs.TextStyleTableId, OpenMode.ForRead)
      For Each StyOid As ObjectId In StyTbl
        Dim StyRec As TextStyleTableRecord = CurTrn.GetObject(StyOid, OpenMode.ForRead)
        If StyRec.Name = "" Then Continue For
        If Not IncDep AndAlso StyRec.Name.Contains("|") Then Continue For
        RetDic(StyRec.Name.ToUpper) = StyOid
      Next
      CurTrn.Commit()
    End Using
    Return RetDic
  End Function
  ''' <summary>Whether the drawing's image dictionary holds an image of the name (the file's name without extension).</summary>
  Public Function HasImage(ByVal CurDbs As Database, ByVal ImgNam As String) As Boolean
    Dim DicOid As ObjectId = RasterImageDef.GetImageDictionary(CurDbs)
    If DicOid.IsNull Then Return False
    Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
      Dim ImgDic As DBDictionary = CurTrn.GetObject(DicOid, OpenMode.ForRead)
      Return ImgDic.Contains(ImgNam)
    End Using
  End Function
  ''' <summary>The drawing's table styles by name; IncDep also takes the styles of attached references (names with "|").</summary>
  Public Function TableStyleDictionary(ByVal CurDbs As Database, ByVal IncDep As Boolean) As Dictionary(Of String, ObjectId)
    Dim RetDic As New Dictionary(Of String, ObjectId)
    If CurDbs.TableStyleDictionaryId.IsNull Then Return RetDic
    Using CurTrn As Transaction = CurDbs.TransactionManager.StartTransaction
      Dim StyDic As DBDictionary = CurTrn.GetObject(CurDbs.TableStyleDictionaryId, OpenMode.ForRead)
      For Each DicEnt As DBDictionaryEntry In StyDic
        If Not IncDep AndAlso DicEnt.Key.Contains("|") Then Continue For
        RetDic(DicEnt.Key) = DicEnt.Value
      Next
      CurTrn.Commit()
    End Using
    Return RetDic
  End Function
End Module
