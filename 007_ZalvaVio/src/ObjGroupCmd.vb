Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

''' <summary>
''' Group work of the command line (ObjGrpCmd) and of the group manager (ObjGroupDia): the
''' group's objects added, removed, counted, selected and zoomed to, the groups an object
''' belongs to, a mark for the objects drawn after it, and the groups saved to and read from a file.
''' </summary>
Public Module ObjGroupCmd

    ''' <summary>
    ''' Fingerprint of the drawing that holds the mark ("" when none is set).
    ''' </summary>
    Public MrkIds As String = ""
    ''' <summary>
    ''' Space that was current when the mark was set.
    ''' </summary>
    Public MrkSpc As ObjectId = ObjectId.Null
    ''' <summary>
    ''' Last object of the space when the mark was set (Null when the space was empty): the
    ''' objects drawn after it are the marked ones.
    ''' </summary>
    Public MrkOid As ObjectId = ObjectId.Null

    ''' <summary>
    ''' Makes an unnamed group of the objects selected.
    ''' </summary>
    Public Sub ObjGrpCmd()
        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt, "")
        Dim SelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection()
        If SelRes.Status <> PromptStatus.OK Then Exit Sub
        Using TrnAct As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim GrpDct As DBDictionary = TrnAct.GetObject(SupExtDatabase.ActDbs.GroupDictionaryId, OpenMode.ForWrite)
            Dim AnoGrp As New Group("", True)
            GrpDct.SetAt("*", AnoGrp)
            TrnAct.AddNewlyCreatedDBObject(AnoGrp, True)
            AnoGrp.Append(New ObjectIdCollection(SelRes.Value.GetObjectIds))
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Group " & AnoGrp.Name & " of (" & AnoGrp.NumEntities & ") Objects", True)
            TrnAct.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Sets the mark: the objects drawn after now can become a new group (ObjGroupDia's New).
    ''' </summary>
    Public Sub ObjGroupMark()
        Dim CurDbs As Database = SupExtDatabase.ActDbs
        MrkIds = CurDbs.FingerprintGuid
        MrkSpc = CurDbs.CurrentSpaceId
        Dim SelRes As PromptSelectionResult = SupExtEditor.ActEdt.SelectLast()
        MrkOid = If(SelRes.Value Is Nothing, ObjectId.Null, SelRes.Value(0).ObjectId)
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Mark Set", True)
    End Sub

    ''' <summary>
    ''' The group of the name (Nothing when the drawing has none of it).
    ''' </summary>
    Private Function GroupByName(ByVal CurDbs As Database, ByVal TrnAct As Transaction, ByVal GrpNam As String, ByVal OpnMod As OpenMode) As Group
        Dim GrpDct As DBDictionary = TrnAct.GetObject(CurDbs.GroupDictionaryId, OpenMode.ForRead)
        If Not GrpDct.Contains(GrpNam) Then Return Nothing
        Return TrnAct.GetObject(GrpDct.GetAt(GrpNam), OpnMod)
    End Function

    ''' <summary>
    ''' Names of the groups that hold the object picked.
    ''' </summary>
    Public Function ObjGroupOwners(ByVal CurDbs As Database, ByVal TrnAct As Transaction) As List(Of String)
        Dim OwnLst As New List(Of String)
        Dim EntRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(vbLf & "DS> Select Object:")
        If EntRes.Status <> PromptStatus.OK Then Return OwnLst
        Dim GrpDct As DBDictionary = TrnAct.GetObject(CurDbs.GroupDictionaryId, OpenMode.ForRead)
        For Each DctEnt As DBDictionaryEntry In GrpDct
            Dim GrpObj As Group = TrnAct.GetObject(DctEnt.Value, OpenMode.ForRead)
            If GrpObj.GetAllEntityIds.Contains(EntRes.ObjectId) Then OwnLst.Add(DctEnt.Key)
        Next
        Return OwnLst
    End Function

    ''' <summary>
    ''' Erases the group; its objects stay in the drawing.
    ''' </summary>
    Public Sub ObjGroupUngroup(ByVal CurDbs As Database, ByVal TrnAct As Transaction, ByVal GrpNam As String)
        Dim GrpObj As Group = GroupByName(CurDbs, TrnAct, GrpNam, OpenMode.ForWrite)
        If GrpObj IsNot Nothing Then GrpObj.Erase()
    End Sub

    ''' <summary>
    ''' Adds the objects selected to the group.
    ''' </summary>
    Public Sub ObjGroupObjAdd(ByVal CurDbs As Database, ByVal TrnAct As Transaction, ByVal GrpNam As String)
        Dim GrpObj As Group = GroupByName(CurDbs, TrnAct, GrpNam, OpenMode.ForWrite)
        If GrpObj Is Nothing Then Exit Sub
        Dim SelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection()
        If SelRes.Status <> PromptStatus.OK Then Exit Sub
        GrpObj.Append(New ObjectIdCollection(SelRes.Value.GetObjectIds))
    End Sub

    ''' <summary>
    ''' Takes the objects selected out of the group.
    ''' </summary>
    Public Sub ObjGroupObjRem(ByVal CurDbs As Database, ByVal TrnAct As Transaction, ByVal GrpNam As String)
        Dim GrpObj As Group = GroupByName(CurDbs, TrnAct, GrpNam, OpenMode.ForWrite)
        If GrpObj Is Nothing Then Exit Sub
        Dim SelRes As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection()
        If SelRes.Status <> PromptStatus.OK Then Exit Sub
        GrpObj.Remove(New ObjectIdCollection(SelRes.Value.GetObjectIds))
    End Sub

    ''' <summary>
    ''' The number of objects in the group (0 when there is no such group).
    ''' </summary>
    Public Function ObjGroupObjCnt(ByVal CurDbs As Database, ByVal TrnAct As Transaction, ByVal GrpNam As String) As Integer
        Dim GrpObj As Group = GroupByName(CurDbs, TrnAct, GrpNam, OpenMode.ForRead)
        If GrpObj Is Nothing Then Return 0
        Return GrpObj.GetAllEntityIds.Length
    End Function

    ''' <summary>
    ''' Leaves the objects of the groups named as the pick-first selection.
    ''' </summary>
    Public Sub ObjGroupSelect(ByVal CurDbs As Database, ByVal TrnAct As Transaction, ByVal GrpLst As List(Of String))
        Dim SelIds As New List(Of ObjectId)
        For Each GrpNam As String In GrpLst
            Dim GrpObj As Group = GroupByName(CurDbs, TrnAct, GrpNam, OpenMode.ForRead)
            If GrpObj IsNot Nothing Then SelIds.AddRange(GrpObj.GetAllEntityIds.Where(Function(I) Not SelIds.Contains(I)))
        Next
        SupExtEditor.ActEdt.SetImpliedSelection(SelIds.ToArray)
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Total of (" & SelIds.Count & ") Objects Selected", True)
    End Sub

    ''' <summary>
    ''' Zooms to the extents of the group's objects.
    ''' </summary>
    Public Sub ObjGroupZoom(ByVal CurDbs As Database, ByVal TrnAct As Transaction, ByVal GrpNam As String)
        Dim GrpObj As Group = GroupByName(CurDbs, TrnAct, GrpNam, OpenMode.ForRead)
        If GrpObj Is Nothing OrElse GrpObj.GetAllEntityIds.Length = 0 Then Exit Sub
        Dim GrpExt As New Extents3d
        Dim IsFst As Boolean = True
        For Each ObjId As ObjectId In GrpObj.GetAllEntityIds
            Dim ObjEnt As Entity = TrnAct.GetObject(ObjId, OpenMode.ForRead)
            If IsFst Then GrpExt = ObjEnt.GeometricExtents Else GrpExt.AddExtents(ObjEnt.GeometricExtents)
            IsFst = False
        Next
        SupExtEditor.ZoomWindow(SupExtEditor.ActEdt, GrpExt.MinPoint, GrpExt.MaxPoint, 0.05)
    End Sub

    ''' <summary>
    ''' Writes the groups to a file chosen: one line a group, name, description, selectable and
    ''' the handles of its objects, tab-separated.
    ''' </summary>
    Public Sub ObjGroupBackup(ByVal CurDbs As Database, ByVal TrnAct As Transaction)
        Using FilDlg As New System.Windows.Forms.SaveFileDialog
            FilDlg.Filter = "Group Files (*.grp)|*.grp"
            FilDlg.Title = "Save Groups"
            FilDlg.FileName = IO.Path.ChangeExtension(SupExtEditor.DwgFull(SupExtEditor.ActEdt), ".grp")
            If FilDlg.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            Dim GrpDct As DBDictionary = TrnAct.GetObject(CurDbs.GroupDictionaryId, OpenMode.ForRead)
            Dim LinLst As New List(Of String)
            For Each DctEnt As DBDictionaryEntry In GrpDct
                Dim GrpObj As Group = TrnAct.GetObject(DctEnt.Value, OpenMode.ForRead)
                LinLst.Add(String.Join(vbTab, {DctEnt.Key, GrpObj.Description, GrpObj.Selectable.ToString}.Concat(GrpObj.GetAllEntityIds.Select(Function(I) I.Handle.ToString))))
            Next
            IO.File.WriteAllLines(FilDlg.FileName, LinLst)
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> (" & LinLst.Count & ") Groups Saved", True)
        End Using
    End Sub

    ''' <summary>
    ''' Reads the groups back from a file that ObjGroupBackup wrote: groups that the drawing
    ''' lacks are made again with the objects that still stand.
    ''' </summary>
    Public Sub ObjGroupRestore(ByVal CurDbs As Database, ByVal TrnAct As Transaction)
        Using FilDlg As New System.Windows.Forms.OpenFileDialog
            FilDlg.Filter = "Group Files (*.grp)|*.grp"
            FilDlg.Title = "Restore Groups"
            FilDlg.InitialDirectory = SupExtEditor.DwgPath(SupExtEditor.ActEdt)
            If FilDlg.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            Dim GrpDct As DBDictionary = TrnAct.GetObject(CurDbs.GroupDictionaryId, OpenMode.ForWrite)
            Dim ResCnt As Integer = 0
            For Each LinStr As String In IO.File.ReadAllLines(FilDlg.FileName)
                Dim LinPrt() As String = LinStr.Split(ControlChars.Tab)
                If LinPrt.Length < 3 OrElse GrpDct.Contains(LinPrt(0)) Then Continue For
                Dim NewGrp As New Group(LinPrt(1), CBool(LinPrt(2)))
                GrpDct.SetAt(LinPrt(0), NewGrp)
                TrnAct.AddNewlyCreatedDBObject(NewGrp, True)
                For Each HndStr As String In LinPrt.Skip(3)
                    Dim ObjId As ObjectId
                    If CurDbs.TryGetObjectId(New Handle(System.Convert.ToInt64(HndStr, 16)), ObjId) AndAlso Not ObjId.IsErased Then NewGrp.Append(ObjId)
                Next
                ResCnt += 1
            Next
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> (" & ResCnt & ") Groups Restored", True)
        End Using
    End Sub

End Module
