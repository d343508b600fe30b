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
  ''' <summary>The names of the active drawing's named groups.</summary>
  Public Function GroupList() As List(Of String)
    Dim RetLst As New List(Of String)
    Using CurTrn As Transaction = ActDbs.TransactionManager.StartTransaction
      For Each DicEnt As DBDictionaryEntry In CType(CurTrn.GetObject(ActDbs.GroupDictionaryId, OpenMode.ForRead), DBDictionary)
        If Not DicEnt.Key.StartsWith("*") Then RetLst.Add(DicEnt.Key)
      Next
    End Using
    Return RetLst
  End Function

  ''' <summary>A new group of the name in the active drawing's group dictionary, in the top transaction, open for write.</summary>
  Public Function GroupAdd(ByVal GrpNam As String, ByVal GrpDsc As String) As Group
    Dim CurTrn As Transaction = ActDbs.TransactionManager.TopTransaction
    Dim GrpDic As DBDictionary = CurTrn.GetObject(ActDbs.GroupDictionaryId, OpenMode.ForWrite)
    Dim NewGrp As New Group(GrpDsc, True)
    GrpDic.SetAt(GrpNam, NewGrp)
    CurTrn.AddNewlyCreatedDBObject(NewGrp, True)
    Return NewGrp
  End Function

  ''' <summary>Adds the objects of the handles to the group.</summary>
  Public Sub AddHandles(ByVal CurGrp As Group, ByVal HndLst As List(Of Long))
    AddObjectIds(CurGrp, HndLst.Select(Function(H) ActDbs.GetObjectId(False, New Handle(H), 0)))
  End Sub

  ''' <summary>Makes the group's objects the editor's current (pick-first) selection.</summary>
  Public Sub SelectObjects(ByVal CurGrp As Group)
    ActEdt.SetImpliedSelection(CurGrp.GetAllEntityIds)
  End Sub
End Module
