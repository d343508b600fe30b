Imports Teigha.DatabaseServices

''' <summary>Raster image definition helpers of the plug-in.</summary>
Public Module SupExtRasterDef
  ''' <summary>How many images of the definition's drawing show it (erased ones not counted).</summary>
  Public Function ReferenceCount(ByVal CurDef As RasterImageDef) As Integer
    Dim CurDbs As Database = CurDef.Database
    Dim RefCnt As Integer = 0
    For Each BlkOid As ObjectId In CType(CurDbs.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
      For Each EntOid As ObjectId In CType(BlkOid.GetObject(OpenMode.ForRead), BlockTableRecord)
        Dim RasImg As RasterImage = TryCast(EntOid.GetObject(OpenMode.ForRead), RasterImage)
        If RasImg IsNot Nothing AndAlso RasImg.ImageDefId = CurDef.ObjectId Then RefCnt += 1
      Next
    Next
    Return RefCnt
  End Function
End Module
