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

  ''' <summary>The definition's picture as a bitmap, read so that its file stays free.</summary>
  <System.Runtime.CompilerServices.Extension()>
  Public Function GetBitmap(ByVal CurDef As RasterImageDef) As Bitmap
    Return DotNetSupp.GenImage.LoadByStream(CurDef.ActiveFileName)
  End Function

  ''' <summary>Points the definition at the image file and reloads it, so every image of it shows that file.</summary>
  <System.Runtime.CompilerServices.Extension()>
  Public Sub SetBitmap(ByVal CurDef As RasterImageDef, ByVal FilNam As String)
    If Not CurDef.IsWriteEnabled Then CurDef.UpgradeOpen()
    CurDef.SourceFileName = FilNam
    CurDef.ActiveFileName = FilNam
    CurDef.Load()
  End Sub

  ''' <summary>Replaces the definition's picture: the bitmap is written over its file (in that file's type) and reloaded.</summary>
  <System.Runtime.CompilerServices.Extension()>
  Public Sub SetBitmap(ByVal CurDef As RasterImageDef, ByVal NewBmp As Bitmap)
    DotNetSupp.GenImage.SaveByStream(NewBmp, CurDef.ActiveFileName)
    SetBitmap(CurDef, CurDef.ActiveFileName)
  End Sub
End Module
