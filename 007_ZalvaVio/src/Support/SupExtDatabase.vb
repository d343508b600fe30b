Imports Teigha.DatabaseServices
Imports Bricscad.ApplicationServices

''' <summary>
''' The plug-in's drawing support: the active database and layer lookup. Other names that the files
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
End Module
