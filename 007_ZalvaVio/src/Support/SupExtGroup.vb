Imports Teigha.DatabaseServices

''' <summary>Group helpers of the plug-in: anonymous groups in the active drawing and their members (SupGenGroup points here).</summary>
Public Module SupExtGroup
  ''' <summary>A new anonymous group ("*A1", "*A2" ...) in the active drawing's group dictionary, in the top transaction, open for write.</summary>
  Public Function GroupAddAnon(ByVal GrpDsc As String) As Group
    Dim CurDbs As Database = ActDbs
    Dim CurTrn As Transaction = CurDbs.TransactionManager.TopTransaction
    Dim GrpDic As DBDictionary = CurTrn.GetObject(CurDbs.GroupDictionaryId, OpenMode.ForWrite)
    Dim NewGrp As New Group(GrpDsc, True)
    NewGrp.SetAnonymous()
    Dim GrpNum As Integer = 1
    While GrpDic.Contains("*A" & GrpNum)
      GrpNum += 1
    End While
    GrpDic.SetAt("*A" & GrpNum, NewGrp)
    CurTrn.AddNewlyCreatedDBObject(NewGrp, True)
    Return NewGrp
  End Function

  ''' <summary>Adds the objects to the group.</summary>
  Public Sub AddObjectIds(ByVal CurGrp As Group, ByVal OidLst As IEnumerable(Of ObjectId))
    If Not CurGrp.IsWriteEnabled Then CurGrp.UpgradeOpen()
    CurGrp.Append(New ObjectIdCollection(OidLst.ToArray))
  End Sub
End Module
