Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>
''' Numbered point markers: the number (and an optional note below it) placed as text at a point in
''' model space, as InqCmdUtils.CollectPoints places them.
''' </summary>
Public NotInheritable Class GeoMarker

    Public Structure MarkerData
        Dim InsPnt As Point3d
        Dim TxtStr As String
        Dim NotStr As String
    End Structure

    ''' <summary>Places the marker in the top transaction; returns its id (one text: the number, and the note on a second line).</summary>
    Public Shared Function Add(ByVal MrkDat As MarkerData) As ObjectId
        Dim CurDbs As Database = ActDbs()
        Dim CurTrn As Transaction = CurDbs.TransactionManager.TopTransaction
        Dim BlkRec As BlockTableRecord = ModelSpace(CurDbs, OpenMode.ForWrite)
        Dim TxtHgt As Double = CurDbs.Textsize
        Dim MrkTxt As New MText
        MrkTxt.Location = MrkDat.InsPnt
        MrkTxt.TextHeight = TxtHgt
        MrkTxt.Contents = MrkDat.TxtStr & If(String.IsNullOrEmpty(MrkDat.NotStr), "", "\P" & MrkDat.NotStr)
        Dim MrkOid As ObjectId = BlkRec.AppendEntity(MrkTxt)
        CurTrn.AddNewlyCreatedDBObject(MrkTxt, True)
        Return MrkOid
    End Function

End Class
