Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>
''' Numbered point markers: a point with its number (and an optional note below it) placed in
''' model space. Written for the plug-in (no part holds it) from its caller, InqCmdUtils.CollectPoints.
''' </summary>
Public NotInheritable Class GeoMarker

    Public Structure MarkerData
        Dim InsPnt As Point3d
        Dim TxtStr As String
        Dim NotStr As String
    End Structure

    ''' <summary>Places the marker in the top transaction; returns the id of the group that holds its parts.</summary>
    Public Shared Function Add(ByVal MrkDat As MarkerData) As ObjectId
        Dim CurDbs As Database = ActDbs()
        Dim CurTrn As Transaction = CurDbs.TransactionManager.TopTransaction
        Dim BlkRec As BlockTableRecord = ModelSpace(CurDbs, OpenMode.ForWrite)
        Dim TxtHgt As Double = CurDbs.Textsize
        Dim PntObj As New DBPoint(MrkDat.InsPnt)
        Dim PntOid As ObjectId = BlkRec.AppendEntity(PntObj)
        CurTrn.AddNewlyCreatedDBObject(PntObj, True)
        Dim MrkGrp As New Group("Marker " & MrkDat.TxtStr, True)
        Dim GrpDic As DBDictionary = CurTrn.GetObject(CurDbs.GroupDictionaryId, OpenMode.ForWrite)
        Dim GrpOid As ObjectId = GrpDic.SetAt("*", MrkGrp)
        CurTrn.AddNewlyCreatedDBObject(MrkGrp, True)
        MrkGrp.Append(PntOid)
        Dim TxtLst As New List(Of String) From {MrkDat.TxtStr}
        If Not String.IsNullOrEmpty(MrkDat.NotStr) Then TxtLst.Add(MrkDat.NotStr)
        For Ind As Integer = 0 To TxtLst.Count - 1
            Dim TxtObj As New DBText
            TxtObj.Position = New Point3d(MrkDat.InsPnt.X + TxtHgt * 0.5, MrkDat.InsPnt.Y + TxtHgt * 0.5 - Ind * TxtHgt * 1.5, MrkDat.InsPnt.Z)
            TxtObj.Height = TxtHgt
            TxtObj.TextString = TxtLst(Ind)
            MrkGrp.Append(BlkRec.AppendEntity(TxtObj))
            CurTrn.AddNewlyCreatedDBObject(TxtObj, True)
        Next
        Return GrpOid
    End Function

End Class
