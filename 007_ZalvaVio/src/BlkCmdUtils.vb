' Commands for working with block inserts in the active drawing: breaking curves at inserts,
' moving a definition's base point, counting, importing attribute and placement data from files,
' converting dynamic inserts, inserting, replacing, rotating, scaling and redefining. Each command
' starts by clearing the command help with SetCommandHelp and then prompts through ActEdt.
' Commands that work on ObjectIds open objects inside a transaction on ActDbs or the active
' document's database and commit it at the end, so leaving a Using block early discards every
' change made so far. Other commands pass entity handles as Long values to the AcdApp and GenOther
' helpers, which do their own database access. New inserts are created with
' SupExtBlockRec.AddInsert in ActSpc.
Imports DotNetSupp
Imports System.IO
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface

Public Module BlkCmdUtils
    ''' <summary>
    ''' Breaks a curve at the position of each selected insert. For every insert, a small crossing
    ''' window around its insertion point finds the entity to split. Only the first entity the
    ''' window returns is broken. The original is erased only when SupExtEntity.Break reports new
    ''' pieces, so a failed break leaves the drawing as it was.
    ''' </summary>
    Public Sub BreatAtPoint()
        SetCommandHelp(ActEdt, "")
        Dim SelectionSet As New List(Of TypedValue)
        SelectionSet.Add(New TypedValue(DxfCode.Start, "INSERT"))
        EchoString(ActEdt, "DS> Select Breaking Inserts ...", True)
        Dim Filter As New Bricscad.EditorInput.SelectionFilter(SelectionSet.ToArray)
        Dim SelRes2 As PromptSelectionResult = ActEdt.GetSelection(Filter)
        If (SelRes2.Status = PromptStatus.OK) Then
            ' Get list of selected ObjectIds 
            Dim Prompted_Oids As New List(Of ObjectId)(SelRes2.Value.GetObjectIds())
            For Each InsertOid As ObjectId In Prompted_Oids
                ' Each insert gets its own transaction, which is committed even when the window
                ' finds nothing. A later failure therefore cannot roll back breaks already done
                ' for earlier inserts.
                Using DbTrans As Transaction = ActDbs.TransactionManager.StartTransaction()
                    Dim BrefId As BlockReference = InsertOid.GetObject(OpenMode.ForWrite)
                    ' The window reaches 0.1 drawing units on each side of the insertion point, so
                    ' an insert at (5,5) searches from (4.9,4.9) to (5.1,5.1). Z is forced to 0
                    ' whatever the insert's elevation.
                    Dim PointA As New Point3d(BrefId.Position.X - 0.1, BrefId.Position.Y - 0.1, 0)
                    Dim PointB As New Point3d(BrefId.Position.X + 0.1, BrefId.Position.Y + 0.1, 0)
                    Dim SelectCW As New List(Of Teigha.DatabaseServices.TypedValue)
                    ' The start-type filter comes from GenOther.ObjPointsLinear(), so only the
                    ' entity types it names can be picked as break targets.
                    SelectCW.Add(New Teigha.DatabaseServices.TypedValue(DxfCode.Start, GenOther.ObjPointsLinear()))
                    Dim Filtro As New Bricscad.EditorInput.SelectionFilter(SelectCW.ToArray)
                    Dim SelRes As PromptSelectionResult = ActEdt.SelectCrossingWindow(PointA, PointB, Filtro)
                    If (SelRes.Status = PromptStatus.OK) Then
                        ' The single break point is the insertion point itself, not the point
                        ' where the curve passes through the window.
                        Dim PointList As New List(Of Point3d)(New Point3d() {BrefId.Position})
                        Dim TargetOid As ObjectId = SelRes.Value.GetObjectIds()(0)
                        Dim TargetEntt As Entity = TargetOid.GetObject(OpenMode.ForWrite)
                        Dim RetOids As List(Of ObjectId) = SupExtEntity.Break(TargetEntt, PointList, False)
                        If (RetOids.Count > 0) Then
                            TargetEntt.Erase()
                        End If
                    End If
                    DbTrans.Commit()
                End Using
            Next
        End If
    End Sub

    ''' <summary>
    ''' Moves a block definition's base point to a picked point. Every entity in the definition is
    ''' shifted by the opposite offset. When the user keeps positions, every reference to that
    ''' definition in every layout is shifted by the offset itself, so the geometry stays put on
    ''' screen. Afterwards ATTSYNC runs on the block so that attribute references follow the changed
    ''' definition.
    ''' </summary>
    Public Sub ChangeBase()
        SetCommandHelp(ActEdt, "")
        Dim PromptEntityOptions1 As New PromptEntityOptions(vbCrLf + "DS> Select Block Reference:")
        PromptEntityOptions1.SetRejectMessage(vbCrLf + "Select an INSERT object !")
        PromptEntityOptions1.AddAllowedClass(GetType(BlockReference), True)
        Dim PromptEntityResult1 As PromptEntityResult = ActEdt.GetEntity(PromptEntityOptions1)
        If (PromptEntityResult1.Status <> PromptStatus.OK) Then Return

        Dim WorkDb As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using AcTrans As Transaction = WorkDb.TransactionManager.StartTransaction()
            Dim AttRef As BlockReference = AcTrans.GetObject(PromptEntityResult1.ObjectId, OpenMode.ForWrite)
            Dim PointOptions1 As New PromptPointOptions(vbCrLf + "DS> Pick New Base Point:")
            PointOptions1.BasePoint = AttRef.Position
            PointOptions1.UseBasePoint = True
            Dim PromptPointResult1 As PromptPointResult = ActEdt.GetPoint(PointOptions1)
            ' Returning here, or letting the keyword prompt fail, leaves the Using block without
            ' Commit, so nothing is changed.
            If (PromptPointResult1.Status <> PromptStatus.OK) Then Return
            Dim Keywords As String = "Yes No"
            Dim PromptKeywordOptions1 As New PromptKeywordOptions(vbCrLf + "DS> Maintain Positions: [" + _
                                                                  Replace(Keywords, " ", "/") + "] : ", Keywords)
            PromptKeywordOptions1.AllowNone = True
            PromptKeywordOptions1.Keywords.Default = "Yes"
            Dim PromptResult1 As PromptResult = ActEdt.GetKeywords(PromptKeywordOptions1)
            If (PromptResult1.Status = PromptStatus.OK) Then
                ' XPos/YPos/ZPos is the world offset from the insertion point to the picked point,
                ' and DeltaX/Y/Z is its negation. Example: an unrotated, unscaled insert at
                ' (10,10,0) with a pick at (12,13,0) gives an offset of (2,3,0) and a delta of
                ' (-2,-3,0).
                Dim XPos As Double = PromptPointResult1.Value.X - AttRef.Position.X
                Dim YPos As Double = PromptPointResult1.Value.Y - AttRef.Position.Y
                Dim ZPos As Double = PromptPointResult1.Value.Z - AttRef.Position.Z
                Dim DeltaX As Double = AttRef.Position.X - PromptPointResult1.Value.X
                Dim DeltaY As Double = AttRef.Position.Y - PromptPointResult1.Value.Y
                Dim DeltaZ As Double = AttRef.Position.Z - PromptPointResult1.Value.Z
                Dim BtrCxt As BlockTableRecord = AcTrans.GetObject(AttRef.BlockTableRecord, OpenMode.ForWrite, False)
                For Each ObjId As ObjectId In BtrCxt
                    Dim Entt As Entity = AcTrans.GetObject(ObjId, OpenMode.ForWrite, False, True)
                    ' The world delta is converted into the block's own coordinates with the
                    ' inverse of the picked reference's BlockTransform. For a reference scaled by
                    ' 2, the delta (-2,-3,0) becomes (-1,-1.5,0) inside the definition.
                    Dim MoveMat As Matrix3d = Matrix3d.Displacement(New Vector3d(DeltaX, DeltaY, DeltaZ).TransformBy(AttRef.BlockTransform.Inverse()))
                    Entt.TransformBy(Entt.Ecs.PostMultiplyBy(MoveMat))
                Next
                ' With "No", only the definition moves, so every reference appears shifted by the
                ' offset. With "Yes", the references are moved back to compensate.
                If PromptResult1.StringResult = "Yes" Then
                    EchoString(ActEdt, "DS> Updating Inserts Across Layouts ... ", False)
                    Dim BtTbl As BlockTable = AcTrans.GetObject(WorkDb.BlockTableId, OpenMode.ForRead)
                    ' The loop walks every layout record, including paper space, but only their
                    ' top-level entities. References nested inside other block definitions are not
                    ' moved.
                    For Each BtrId As ObjectId In BtTbl
                        Dim BtRef As BlockTableRecord = AcTrans.GetObject(BtrId, OpenMode.ForWrite)
                        If BtRef.IsLayout Then
                            For Each WipOid As ObjectId In BtRef
                                Dim WipEnt As Entity = AcTrans.GetObject(WipOid, OpenMode.ForWrite, False, True)
                                If TypeOf WipEnt Is BlockReference Then
                                    Dim WipBref As BlockReference = CType(WipEnt, BlockReference)
                                    If WipBref.BlockTableRecord = AttRef.BlockTableRecord Then
                                        ' The offset is taken into block coordinates through the
                                        ' picked reference and then back into world coordinates
                                        ' through each reference's own transform. A rotated or
                                        ' scaled copy therefore moves by the amount that keeps its
                                        ' own geometry in place. In the example above, an
                                        ' identical copy moves by (2,3,0).
                                        Dim MoveMat As Matrix3d = Matrix3d.Displacement(New Vector3d(XPos, YPos, ZPos).TransformBy(AttRef.BlockTransform.Inverse()).TransformBy(WipBref.BlockTransform))
                                        WipBref.TransformBy(WipBref.Ecs.PostMultiplyBy(MoveMat))
                                    End If
                                End If
                            Next
                        End If
                    Next
                    EchoString(ActEdt, "DS> Updating Inserts Across Layouts ... Done.", True)
                End If
                ' The name is read before Commit because BtrCxt cannot be used once the
                ' transaction has ended.
                Dim BtrNam As String = BtrCxt.Name
                AcTrans.Commit()
                ' ATTSYNC runs only after the commit, so the command sees the moved definition.
                ' CMDECHO is set to 0 to silence its prompts and is set back to 1 afterward.
                ActEdt.Regen()
                Bricscad.ApplicationServices.Application.SetSystemVariable("CMDECHO", 0)
                Using CmdArgs As New ResultBuffer()
                    CmdArgs.Add(New TypedValue(LispDataType.Text, "_ATTSYNC"))
                    CmdArgs.Add(New TypedValue(LispDataType.Text, "_N"))
                    CmdArgs.Add(New TypedValue(LispDataType.Text, BtrNam))
                    RunCommand(CmdArgs)
                End Using
                Bricscad.ApplicationServices.Application.SetSystemVariable("CMDECHO", 1)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Counts the inserts in the drawing that use the same block as the picked insert. EnttCount
    ''' first receives the picked object's handle from PmtGetObject and is reused as a handle
    ''' variable in the dynamic branch. The result is printed as a count of occurrences.
    ''' </summary>
    Public Sub CountInserts()
        SetCommandHelp(ActEdt, "")
        Dim EnttCount As Long = 0
        Dim Prompt As String = "DS> Select Block to Count: "
        Dim Base As New GenTypeDef.PointXYZ
        Dim EnttName As String = "INSERT"
        Dim Keywords As String = ""
        If AcdApp.PmtGetObject(Prompt, EnttCount, Base, EnttName, Keywords) Then
            ' // Detect type of insert, dynamic or otherwise.
            Dim BlkProps As Dictionary(Of String, String) = GenOther.ObjPropertiesX(EnttCount)
            Dim Ocounter As UInteger = 0
            Dim BrefName As String = BlkProps.Item("Name")
            ' A plain block can be counted with a selection filter on group codes 0 (type) and 2
            ' (name). A dynamic insert's stored name can differ from its definition name, so the
            ' dynamic branch selects every insert and compares the "Name" property from
            ' ObjPropertiesX. That comparison ignores case.
            If Not CBool(BlkProps.Item("IsDynamic")) Then
                Dim FiltTyps(1) As Short, FiltData(1) As String
                FiltTyps(0) = 0 : FiltData(0) = "INSERT"
                FiltTyps(1) = 2 : FiltData(1) = BrefName
                Ocounter = AcdApp.GetSelectSetX(FiltTyps, FiltData, "", Nothing).Count
            Else
                Dim FilthDyn(0) As Short, FdataDyn(0) As String
                FilthDyn(0) = 0 : FdataDyn(0) = "INSERT"
                Dim FilteredDyn As List(Of Long) = AcdApp.GetSelectSetX(FilthDyn, FdataDyn, "", Nothing)
                For Each Item As Long In FilteredDyn
                    EnttCount = Item
                    If (GenOther.ObjPropertiesX(EnttCount)("Name").ToUpper = BrefName.ToUpper) Then Ocounter += 1
                Next
            End If
            EchoString(ActEdt, "DS> [" + Ocounter.ToString + "] Occurences of block [" + BrefName + "] found", True)
        End If
    End Sub

    ''' <summary>
    ''' Imports rows from a CSV, DBF, XML or XLSX file into block inserts. Each row is matched to an
    ''' existing insert, either by a ".Handle" column or by an attribute value in a chosen column.
    ''' When no insert matches and a ".BLOCKNAME" column exists, a new insert is created. Columns
    ''' whose names start with a dot set position, scale, rotation, color, layer and linetype. Any
    ''' other column whose name matches an attribute tag sets that attribute's value. All rows are
    ''' written in one transaction.
    ''' </summary>
    Public Sub DataImport()
        Using OpenDialog As New System.Windows.Forms.OpenFileDialog
            OpenDialog.Filter = "All Supported Formats|*.csv;*.dbf;*.xlsx;*.xml|Comma Separated Ascii (*.csv)|*.csv|DBase III Database Format (*.dbf)|*.dbf|Extensible Markup Language (*.xml)|*.xml|Microsoft Excel Spreadsheet (*.xlsx)|*.xlsx"
            OpenDialog.Title = "Select Data File"
            OpenDialog.InitialDirectory = DwgPath(ActEdt)
            If (OpenDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                ' A file that another program has open is refused with a message before any
                ' loading starts.
                If (Not GenSystem.FileInUse(OpenDialog.FileName)) Then
                    Dim FileExt As String = Path.GetExtension(OpenDialog.FileName.ToUpper())
                    Dim ImportTable As DataTable = New DataTable()
                    ' ____ Let's do some pruning before we start wasting our time.
                    Select Case FileExt
                        Case ".CSV" : GenDataTable.LoadCSV(ImportTable, OpenDialog.FileName)
                        Case ".DBF" : GenDataTable.LoadDBF(ImportTable, OpenDialog.FileName)
                        Case ".XML" : GenDataTable.LoadXML(ImportTable, OpenDialog.FileName)
                        Case ".XLSX" : GenDataTable.LoadXLSx(ImportTable, OpenDialog.FileName)
                    End Select
                    If ImportTable.Columns.Count > 0 AndAlso ImportTable.Rows.Count > 0 Then
                        Dim WipTarget As String = "*NONE*"
                        ' With a ".Handle" column, every row is resolved to an ObjectId up front
                        ' through ObjMix2Oid, and the tag search below is never used.
                        If ImportTable.Columns.Contains(".Handle") Then
                            ImportTable.Columns.Add(".ObjectID", GetType(ObjectId))
                            For Each ImpRow As DataRow In ImportTable.Rows
                                Dim insertDmod As ObjectId = SupExtObjectId.ObjMix2Oid(ImpRow.Item(".Handle"))
                                ImpRow.Item(".ObjectID") = insertDmod
                            Next
                        Else
                            ' Without handles, the user chooses a column whose name doubles as the
                            ' attribute tag to match on. Choosing "*NONE*" disables matching, so
                            ' rows can only create new inserts. The added ".ObjectID" column
                            ' starts as DBNull for every row.
                            Dim ColList As New List(Of String)
                            ColList.Add("*NONE*")
                            For Each Column As DataColumn In ImportTable.Columns
                                ColList.Add(Column.ColumnName)
                            Next
                            ColList.Sort()
                            WipTarget = SelectItem("Select Tag", ColList, False)
                            ImportTable.Columns.Add(".ObjectID", GetType(ObjectId))
                        End If

                        Using InsertTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                            For Each ImpRow As DataRow In ImportTable.Rows
                                Dim insertDmod As ObjectId = ObjectId.Null
                                If Not IsDBNull(ImpRow.Item(".ObjectID")) Then
                                    insertDmod = ImpRow.Item(".ObjectID")
                                Else
                                    If (WipTarget <> "*NONE*") Then
                                        ' The block-name filter defaults to "*", which allows any
                                        ' block name. Group code 66 (HasSubentities) limits the
                                        ' search to inserts that carry attributes.
                                        Dim LayName As String = "*"
                                        If (ImportTable.Columns.Contains(".BLOCKNAME")) Then LayName = ImpRow.Item(".BLOCKNAME")
                                        Dim Selector As New List(Of TypedValue)
                                        Selector.Add(New TypedValue(DxfCode.Start, "INSERT"))
                                        Selector.Add(New TypedValue(DxfCode.BlockName, LayName))
                                        Selector.Add(New TypedValue(DxfCode.HasSubentities, True))
                                        Dim Filtr As New Bricscad.EditorInput.SelectionFilter(Selector.ToArray)
                                        Dim SelRes As PromptSelectionResult = ActEdt.SelectAll(Filtr)
                                        If (SelRes.Status = PromptStatus.OK) Then
                                            ' The first insert with an attribute whose tag equals
                                            ' the column name and whose text equals the row's
                                            ' value wins, comparing both without regard to case.
                                            ' The inner Exit For leaves the attribute loop, and
                                            ' the check after it leaves the insert loop.
                                            Dim TargetTag As String = CStr(ImpRow.Item(WipTarget))
                                            For Each iOid As ObjectId In SelRes.Value.GetObjectIds()
                                                Dim Iref As BlockReference = iOid.GetObject(OpenMode.ForRead)
                                                For Each oId As ObjectId In Iref.AttributeCollection
                                                    Dim Attrib As AttributeReference = oId.GetObject(OpenMode.ForRead)
                                                    If Attrib.Tag.ToUpper = WipTarget.ToUpper AndAlso _
                                                    Attrib.TextString.ToUpper = TargetTag.ToUpper Then
                                                        insertDmod = iOid
                                                        Exit For
                                                    End If
                                                Next
                                                If insertDmod.IsValid Then Exit For
                                            Next
                                        End If
                                    End If
                                End If
                                Dim blkIref As BlockReference = Nothing
                                If insertDmod.IsValid Then
                                    blkIref = insertDmod.GetObject(OpenMode.ForWrite)
                                ElseIf ImportTable.Columns.Contains(".BLOCKNAME") Then
                                    Dim BrefName As String = ImpRow.Item(".BLOCKNAME")
                                    Dim BTreCxt As BlockTableRecord = SupExtDatabase.BlockRecByName(ActDbs, BrefName, OpenMode.ForWrite)
                                    blkIref = SupExtBlockRec.AddInsert(ActSpc, BTreCxt, New Point3d(), 1.0, 0.0, Nothing)
                                End If
                                If (blkIref IsNot Nothing) Then
                                    ' NegOffx records that any of the ".INSPTX/Y/Z" columns was
                                    ' present, and NegOffy that any ".XSCALE/Y/Z" column was.
                                    ' Coordinates that are missing stay 0.0 and scales that are
                                    ' missing stay 1.0.
                                    Dim NegOffx As Boolean = False
                                    Dim NegOffy As Boolean = False
                                    Dim OffRefx As Double = 0.0
                                    Dim OffRefy As Double = 0.0
                                    Dim OffRefz As Double = 0.0
                                    Dim OffRelx As Double = 1.0
                                    Dim OffRely As Double = 1.0
                                    Dim OffRelz As Double = 1.0
                                    ' Attribute values are gathered into a dictionary, changed
                                    ' column by column below, and written back once by
                                    ' SetAttributes after all columns are handled.
                                    Dim InsertAttributes = SupExtBlockRef.GetAttributes(blkIref)
                                    For Each WipColumn As DataColumn In ImportTable.Columns
                                        Dim ColuName As String = WipColumn.ColumnName
                                        Select Case ColuName
                                            Case ".INSPTX"
                                                OffRefx = ImpRow(WipColumn.ColumnName)
                                                NegOffx = True
                                            Case ".INSPTY"
                                                OffRefy = ImpRow(WipColumn.ColumnName)
                                                NegOffx = True
                                            Case ".INSPTZ"
                                                OffRefz = ImpRow(WipColumn.ColumnName)
                                                NegOffx = True
                                            Case ".XSCALE"
                                                OffRelx = ImpRow(WipColumn.ColumnName)
                                                NegOffy = True
                                            Case ".YSCALE"
                                                OffRely = ImpRow(WipColumn.ColumnName)
                                                NegOffy = True
                                            Case ".ZSCALE"
                                                OffRelz = ImpRow(WipColumn.ColumnName)
                                                NegOffy = True
                                            ' Rotation is read in degrees and converted to
                                            ' radians. Color, layer and linetype go through
                                            ' helpers that turn the text into an index or a table
                                            ' record id, and LayerAdd and LtypeAdd are called for
                                            ' every row that has these columns.
                                            Case ".ROTATION" : blkIref.Rotation = Deg2Rad(ImpRow(WipColumn.ColumnName))
                                            Case ".COLOR" : blkIref.ColorIndex = SupExtColor.String2Index(ImpRow(WipColumn.ColumnName))
                                            Case ".LAYER" : blkIref.LayerId = SupExtDatabase.LayerAdd(ActDbs, CStr(ImpRow(WipColumn.ColumnName)), -1)
                                            Case ".LINETYPE" : blkIref.LinetypeId = SupExtDatabase.LtypeAdd(ActDbs, CStr(ImpRow(WipColumn.ColumnName)))
                                            Case Else ' // Just walk thru it.
                                                If (InsertAttributes.ContainsKey(WipColumn.ColumnName)) Then
                                                    InsertAttributes.Item(WipColumn.ColumnName) = ImpRow(WipColumn.ColumnName)
                                                End If
                                        End Select
                                    Next
                                    ' // Move the insert.
                                    If NegOffx Then
                                        ' The insert is displaced from its current position to the
                                        ' point built from the columns, so the values are absolute
                                        ' coordinates rather than offsets. If only ".INSPTX" is
                                        ' given, the insert lands at (x,0,0).
                                        Dim ShftAdd As New Point3d(OffRefx, OffRefy, OffRefz)
                                        Dim ShftVec As Vector3d = blkIref.Position.GetVectorTo(ShftAdd)
                                        blkIref.TransformBy(Matrix3d.Displacement(ShftVec))
                                    End If
                                    ' // Scale the insert.
                                    If NegOffy Then
                                        ' The insert is first scaled about its position by the
                                        ' inverse of its current average scale, bringing it to 1,
                                        ' and then by the average of the new factors. The exact,
                                        ' possibly non-uniform, factors are assigned last.
                                        ' Example: a current scale of 2 and new factors of (3,3,3)
                                        ' give 0.5 and then 3.
                                        Dim CurrScale As Double = SupExtScale3d.Average2d(blkIref.ScaleFactors)
                                        blkIref.TransformBy(Matrix3d.Scaling(1.0 / CurrScale, blkIref.Position))
                                        blkIref.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(New Scale3d(OffRelx, OffRely, OffRelz)), blkIref.Position))
                                        blkIref.ScaleFactors = New Scale3d(OffRelx, OffRely, OffRelz)
                                    End If
                                    SupExtBlockRef.SetAttributes(blkIref, InsertAttributes)
                                End If
                            Next
                            InsertTrans.Commit()
                        End Using
                    Else
                        EchoString(ActEdt, "DS> Selected DataSource Has No Rows/Columns !!!", True)
                    End If
                Else
                    MsgBox("ERROR: Unable to open file, check other" + vbLf + "applications that may have this file open.", MsgBoxStyle.Exclamation)
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Converts each selected insert to a static block through GenOther.InsertMakeStaticX, one
    ''' handle at a time. Nothing happens when the selection is empty.
    ''' </summary>
    Public Sub DynToStatic()
        SetCommandHelp(ActEdt, "")
        Dim FTypes(0) As Short, FData(0) As String
        FTypes(0) = 0 : FData(0) = "INSERT"
        Dim SSelectionX As List(Of Long) = AcdApp.PmtGetSelection("DS> Select Inserts...", FTypes, FData)
        If (SSelectionX.Count > 0) Then
            For Each Item As Long In SSelectionX
                GenOther.InsertMakeStaticX(Item)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces one dynamic insert with an insert of a new, ordinary named block that holds a copy
    ''' of the geometry the insert currently shows. The suggested name is the dynamic definition's
    ''' name plus a date-time key. If the insert has a "Visibility" property, the suggestion is the
    ''' definition's name plus that property's current value instead. The transaction is committed
    ''' on every branch, including the ones that only print a message.
    ''' </summary>
    Public Sub DynVisToStd()
        SetCommandHelp(ActEdt, "")
        Dim BlockX As Long, EnttName As String = "INSERT", Keywords As String = ""
        If (AcdApp.PmtGetObject("DS> Select Insert: ", BlockX, Nothing, EnttName, Keywords)) Then
            Dim BaseDwg As Database = Application.DocumentManager.MdiActiveDocument.Database
            Using TrMaster As Transaction = BaseDwg.TransactionManager.StartTransaction
                Dim BaseOid As ObjectId = BaseDwg.GetObjectId(False, New Teigha.DatabaseServices.Handle(BlockX), 0)
                Dim BasePref As BlockReference = BaseOid.GetObject(OpenMode.ForWrite)
                If (BasePref.IsDynamicBlock) Then
                    Dim BtrCxt As BlockTableRecord = TrMaster.GetObject(BasePref.DynamicBlockTableRecord, OpenMode.ForRead, False)
                    ' BtrBase is the definition the reference used before conversion; its entities
                    ' are later copied into the new named block.
                    Dim BtrBase As BlockTableRecord = TrMaster.GetObject(BasePref.BlockTableRecord, OpenMode.ForRead, False)
                    Dim BklName As String = BtrCxt.Name + GenDateTime.DateTimeKey(Nothing)
                    Dim BlkProps As DynamicBlockReferencePropertyCollection = BasePref.DynamicBlockReferencePropertyCollection
                    For Each Dprp As DynamicBlockReferenceProperty In BlkProps
                        If (Dprp.PropertyName.ToUpper = "VISIBILITY") Then BklName = BtrCxt.Name + Dprp.Value.ToString
                    Next
                    Dim NewName As String = InputBox("Enter the new unique block name to use.", "Block Name", BklName)
                    ' An empty or cancelled name from the InputBox fails IsValid, and the command
                    ' then ends without changes.
                    If IsValid(NewName) Then
                        Dim BlkTbl As BlockTable = BaseDwg.BlockTableId.GetObject(OpenMode.ForWrite)
                        If Not BlkTbl.Has(NewName) Then
                            ' A name that already exists leaves the insert dynamic.
                            BasePref.ConvertToStaticBlock()
                            Using NewBtr As New BlockTableRecord
                                NewBtr.Name = NewName
                                BlkTbl.Add(NewBtr)
                                TrMaster.AddNewlyCreatedDBObject(NewBtr, True)
                                Using Otrain As New ObjectIdCollection
                                    Using IdMr As New IdMapping
                                        For Each Eid As ObjectId In BtrBase
                                            Otrain.Add(Eid)
                                        Next
                                        ' The entities are copied, not moved: BtrBase may be shared
                                        ' with other inserts, which keep their geometry.
                                        BaseDwg.WblockCloneObjects(Otrain, NewBtr.ObjectId, IdMr, DuplicateRecordCloning.Ignore, False)
                                    End Using
                                End Using
                            End Using
                            Using CurrBtr As BlockTableRecord = TrMaster.GetObject(BaseDwg.CurrentSpaceId, OpenMode.ForWrite)
                                ' The new reference copies the old one's position, scale factors,
                                ' layer, color and rotation. It is appended to the current space,
                                ' and the original dynamic insert is erased.
                                Using NewBlkRef As New BlockReference(BasePref.Position, BlkTbl.Item(NewName))
                                    NewBlkRef.ScaleFactors = BasePref.ScaleFactors
                                    NewBlkRef.Layer = BasePref.Layer
                                    NewBlkRef.Color = BasePref.Color
                                    NewBlkRef.Rotation = BasePref.Rotation
                                    CurrBtr.AppendEntity(NewBlkRef)
                                    TrMaster.AddNewlyCreatedDBObject(NewBlkRef, True)
                                End Using
                            End Using
                            BasePref.Erase()
                        Else
                            EchoString(ActEdt, "DS> Designated Name Already Exists!", True)
                        End If
                    End If
                Else
                    EchoString(ActEdt, "DS> Selected Insert Was Not Dynamic!", True)
                End If
                TrMaster.Commit()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Inserts several blocks chosen together from the drawing's block list, prompting for one
    ''' insertion point per block in the order of the selection. The multi-select result is a single
    ''' string split on "¦". Cancelling any point prompt skips all the blocks still left. Each
    ''' insert is committed in its own transaction, so the blocks placed before a cancel remain.
    ''' </summary>
    Public Sub InsertMulti()
        SetCommandHelp(ActEdt, "")
        Dim BlockDict As Dictionary(Of String, String)
        Using BdictTrm As Transaction = ActDbs.TransactionManager.StartTransaction
            BlockDict = BlockCommentDict(ActDbs, False, False)
            BdictTrm.Commit()
        End Using
        ' An empty dictionary means the drawing defines no blocks that BlockCommentDict lists, so
        ' nothing can be offered.
        If BlockDict.Count > 0 Then
            Dim SelectStr As String = SelectItem("Select Blocks", BlockDict, True)
            If IsValid(SelectStr) Then
                Dim BlockList As New List(Of String)(SelectStr.Split(CChar("¦")))
                For Each BlockName As String In BlockList
                    Dim InsertOpt As New PromptPointOptions(vbCrLf + "DS> [" + BlockName + "] Insertion:")
                    Dim InsertPrt As PromptPointResult = ActEdt.GetPoint(InsertOpt)
                    If (InsertPrt.Status = PromptStatus.OK) Then
                        Using NtrInsert As Transaction = ActDbs.TransactionManager.StartTransaction
                            Dim BtrCxt As BlockTableRecord = BlockRecByName(ActDbs, BlockName, OpenMode.ForWrite)
                            SupExtBlockRec.AddInsert(ActSpc, BtrCxt, InsertPrt.Value, 1.0, 0.0, Nothing)
                            NtrInsert.Commit()
                        End Using
                    Else
                        ' // Escape
                        Exit For
                    End If
                Next
            End If
        Else
            EchoString(ActEdt, "DS> No Blocks Defined !!!", True)
        End If
    End Sub

    ''' <summary>
    ''' Inserts one chosen block repeatedly at each picked point until the point prompt ends.
    ''' AllowNone lets Enter return a status other than OK, which ends the loop just as Escape does.
    ''' Each insert is committed on its own.
    ''' </summary>
    Public Sub InsertSingle()
        SetCommandHelp(ActEdt, "")
        Dim BlockDict As Dictionary(Of String, String)
        Using BdictTrm As Transaction = ActDbs.TransactionManager.StartTransaction
            BlockDict = BlockCommentDict(ActDbs, False, False)
            BdictTrm.Commit()
        End Using
        If BlockDict.Count > 0 Then
            Dim SelectStr As String = SelectItem("Select Block", BlockDict, False)
            If IsValid(SelectStr) Then
                Dim EscapePress As Boolean = False
                While Not EscapePress
                    Dim InsertOpt As New PromptPointOptions(vbCrLf + "DS> Insertion Point:")
                    InsertOpt.AllowNone = True
                    Dim InsertPrt As PromptPointResult = ActEdt.GetPoint(InsertOpt)
                    If (InsertPrt.Status = PromptStatus.OK) Then
                        Using NtrInsert As Transaction = ActDbs.TransactionManager.StartTransaction
                            Dim BtrCxt As BlockTableRecord = BlockRecByName(ActDbs, SelectStr, OpenMode.ForWrite)
                            SupExtBlockRec.AddInsert(ActSpc, BtrCxt, InsertPrt.Value, 1.0, 0.0, Nothing)
                            NtrInsert.Commit()
                        End Using
                    Else
                        EscapePress = True
                    End If
                End While
            End If
        Else
            EchoString(ActEdt, "DS> No Blocks Defined !!!", True)
        End If
    End Sub

    ''' <summary>
    ''' Moves each selected insert onto a layer named after the value of a chosen attribute tag.
    ''' </summary>
    Public Sub LayerByAttr()
        '// This function sets the layer of all selected inserts based on the value
        '// of a selected attribute tag.
        SetCommandHelp(ActEdt, "")
        Dim Prompt As String = "DS> Select Inserts to Process...", EnttName(0) As String, FilterType As Short() = New Short(0) {}
        EnttName(0) = "INSERT" : FilterType(0) = DxfCode.Start
        Dim SelectedRefs As List(Of Long) = AcdApp.PmtGetSelection(Prompt, FilterType, EnttName)
        If SelectedRefs.Count > 0 Then
            ' Tags are collected in upper case with no duplicates across all selected inserts, so
            ' the choice list holds each tag once.
            Dim AttTags As New List(Of String)
            Dim BaseDwg As Database = Application.DocumentManager.MdiActiveDocument.Database
            Using WorkTrans As Transaction = BaseDwg.TransactionManager.StartTransaction()
                ' // Screen the list of possible attribute TAGS.
                For Each EnttItem As Long In SelectedRefs
                    Dim WipOid As ObjectId = BaseDwg.GetObjectId(False, New Teigha.DatabaseServices.Handle(EnttItem), 0)
                    Dim WipIref As BlockReference = WipOid.GetObject(OpenMode.ForRead, False)
                    For Each Aoid As ObjectId In WipIref.AttributeCollection
                        Dim Attrib As AttributeReference = Aoid.GetObject(OpenMode.ForRead)
                        If Not AttTags.Contains(Attrib.Tag.ToUpper) Then AttTags.Add(Attrib.Tag.ToUpper)
                    Next
                Next
                AttTags.Sort()
                ' // Get the TAG name and page thru the inserts setting their layers.
                Dim TagName As String = SelectItem("Select Tag", GenStrings.ToDictionary(AttTags, ""), False)
                If IsValid(TagName) Then
                    For Each BlockX As Long In SelectedRefs
                        Dim AttrVal As String = ""
                        Dim WipOid As ObjectId = BaseDwg.GetObjectId(False, New Teigha.DatabaseServices.Handle(BlockX), 0)
                        Dim WipIref As BlockReference = WipOid.GetObject(OpenMode.ForRead, False)
                        For Each Aoid As ObjectId In WipIref.AttributeCollection
                            Dim Attrib As AttributeReference = Aoid.GetObject(OpenMode.ForRead)
                            ' The chosen tag is already upper case, so comparing it against the
                            ' upper-cased attribute tag matches regardless of how the tag was
                            ' written. Only the first matching attribute is read.
                            If (Attrib.Tag.ToUpper = TagName) Then AttrVal = Attrib.TextString : Exit For
                        Next
                        ' An insert without the tag, or with an empty value, keeps its layer. A
                        ' value naming a layer that does not exist yet creates that layer first.
                        If IsValid(AttrVal) Then
                            Dim LayTable As LayerTable = BaseDwg.LayerTableId.GetObject(OpenMode.ForWrite)
                            If Not LayTable.Has(AttrVal) Then
                                Using NewLayer As New LayerTableRecord
                                    NewLayer.Name = AttrVal
                                    LayTable.Add(NewLayer)
                                    WorkTrans.AddNewlyCreatedDBObject(NewLayer, True)
                                End Using
                            End If
                            ' The insert was opened for read during the search and has to be
                            ' upgraded before its layer can change.
                            WipIref.UpgradeOpen()
                            WipIref.LayerId = LayTable.Item(AttrVal)
                        End If
                    Next
                End If
                WorkTrans.Commit()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Collects the selected entities of any type into a new anonymous block and replaces them with
    ''' one insert of it. The block origin is set to the insertion point, so an insert placed at
    ''' that same point shows the entities exactly where they were. Example: with the point (5,5,0),
    ''' the clone of a line at (6,6,0) is still drawn at (6,6,0).
    ''' </summary>
    Public Sub MakeAnonymous()
        SetCommandHelp(ActEdt, "")
        Dim SelectionSet As New List(Of TypedValue)
        SelectionSet.Add(New TypedValue(DxfCode.Start, "*"))
        Dim Filter As New Bricscad.EditorInput.SelectionFilter(SelectionSet.ToArray)
        Dim SelRes2 As PromptSelectionResult = ActEdt.GetSelection(Filter)
        If (SelRes2.Status = PromptStatus.OK) Then
            Dim PointOptions As New PromptPointOptions(vbCrLf + "DS> Insertion Point: <0,0,0>:")
            PointOptions.AllowNone = True
            Dim InsertPoint As PromptPointResult = ActEdt.GetPoint(PointOptions)
            ' Pressing Enter gives PromptStatus.None, which is accepted like a picked point. The
            ' prompt offers 0,0,0 for that case, and InsertPoint.Value is used in both cases.
            If (InsertPoint.Status = PromptStatus.OK) Or (InsertPoint.Status = PromptStatus.None) Then
                Dim Prompted_Oids As New List(Of ObjectId)(SelRes2.Value.GetObjectIds())
                Using DbTrans As Transaction = ActDbs.TransactionManager.StartTransaction()
                    Dim BtrAnon As BlockTableRecord = BlockAddAnon(ActDbs)
                    BtrAnon.Origin = InsertPoint.Value
                    For Each sOid As ObjectId In Prompted_Oids
                        ' Each entity is cloned into the anonymous block and the original is
                        ' erased, all in one transaction. Cancelling before Commit therefore
                        ' leaves the originals untouched.
                        Dim FromEntt As Entity = sOid.GetObject(OpenMode.ForWrite)
                        Dim ToEntt As Entity = FromEntt.Clone
                        BtrAnon.AppendEntity(ToEntt)
                        DbTrans.AddNewlyCreatedDBObject(ToEntt, True)
                        FromEntt.Erase()
                    Next
                    EchoString(ActEdt, "DS> Inserting One Instance ... ", True)
                    SupExtBlockRec.AddInsert(ActSpc, BtrAnon, InsertPoint.Value, 1.0, 0.0, Nothing)
                    DbTrans.Commit()
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Explodes a picked MInsert into separate inserts, one per row and column cell. Rows and
    ''' columns are raised to at least 1, so even a zero count gives one insert. Example: 2 rows and
    ''' 3 columns give 6 inserts and a reported total of 6.
    ''' </summary>
    Public Sub Minsert()
        SetCommandHelp(ActEdt, "")
        Dim PromptEntOpt As New PromptEntityOptions(vbCrLf + "DS> Select Minsert to Explode:")
        PromptEntOpt.SetRejectMessage(vbCrLf + "Select an INSERT object !")
        PromptEntOpt.AddAllowedClass(GetType(MInsertBlock), True)
        Dim PromptEntRes As PromptEntityResult = ActEdt.GetEntity(PromptEntOpt)
        If (PromptEntRes.Status = PromptStatus.OK) Then
            Dim icount As Integer = 0
            Using DbTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim ObjMigc As MInsertBlock = PromptEntRes.ObjectId.GetObject(OpenMode.ForWrite)
                Dim BtrCxt As BlockTableRecord = ObjMigc.BlockTableRecord.GetObject(OpenMode.ForRead)
                Dim Rr As Integer = Math.Max(ObjMigc.Rows, 1), Cc As Integer = Math.Max(ObjMigc.Columns, 1)
                ' Rows are stepped from the MInsert's position at the angle MingAngle plus 270,
                ' and columns at MingAngle itself. Each step is the row or column spacing times
                ' the index, so the grid turns with the MInsert.
                Dim MingAngle As Double = Math2Azimuth(ObjMigc.Rotation)
                For RowCounter As Integer = 0 To Rr - 1
                    Dim NewPoint As Point3d = PntPolar(ObjMigc.Position, MingAngle + 270.0, ObjMigc.RowSpacing * RowCounter, Double.MinValue)
                    For ColCounter As Integer = 0 To Cc - 1
                        Dim NewLocat As Point3d = PntPolar(NewPoint, MingAngle, ObjMigc.ColumnSpacing * ColCounter, Double.MinValue)
                        ' Each copy uses the MInsert's block, average scale and rotation, then
                        ' takes its general properties such as layer and color from it through
                        ' SetPropertiesFrom. The MInsert is erased once every cell has been
                        ' placed.
                        Dim NewInsert As BlockReference = SupExtBlockRec.AddInsert(ActSpc, BtrCxt, NewLocat, _
                                    SupExtScale3d.Average2d(ObjMigc.ScaleFactors), ObjMigc.Rotation, Nothing)
                        NewInsert.SetPropertiesFrom(ObjMigc)
                        icount += 1
                    Next
                Next
                ObjMigc.Erase()
                DbTrans.Commit()
            End Using
            EchoString(ActEdt, "DS> Total of (" + CStr(icount) + ") Inserts Created", True)
        End If
    End Sub

    ''' <summary>
    ''' Lists the properties of an entity picked inside a block or xref. The listing runs only when
    ''' exactly one container lies between the pick and the drawing, so entities nested more deeply
    ''' print nothing.
    ''' </summary>
    Public Sub NestedList()
        SetCommandHelp(ActEdt, "")
        Dim NestSelOption As New PromptNestedEntityOptions(vbCrLf + "DS> Pick Object in Block/Xref:")
        Dim SelRes As PromptNestedEntityResult = ActEdt.GetNestedEntity(NestSelOption)
        If (SelRes.Status = PromptStatus.OK) Then
            Using Ntrans As Transaction = ActDbs.TransactionManager.StartTransaction()
                Dim ObjColl As New ObjectIdCollection(SelRes.GetContainers())
                If ObjColl.Count = 1 Then
                    Dim Entitity As Entity = SelRes.ObjectId.GetObject(OpenMode.ForRead)
                    EchoString(ActEdt, vbCrLf, True)
                    Entitity.List()
                End If
                Ntrans.Commit()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds each selected insert by reading its data and attributes, deleting it and adding it
    ''' again. Extended data is backed up before the delete and restored onto the new handle
    ''' returned by InsertAddX, and that order is what keeps the xdata. The CTAB value read here is
    ''' passed to InsertAddX for every insert. Inserts that InsertGetX cannot read are left
    ''' untouched.
    ''' </summary>
    Public Sub ReInsert()
        SetCommandHelp(ActEdt, "")
        Dim FTypes(0) As Short, FData(0) As String
        FTypes(0) = 0 : FData(0) = "INSERT"
        Dim SSelectionX As List(Of Long) = AcdApp.PmtGetSelection("DS> Select Inserts to Reinsert...", FTypes, FData)
        If (SSelectionX.Count > 0) Then
            Dim DsInsertX As New GenTypeDef.DsInsertX
            Dim DattridX As New Dictionary(Of String, String)
            Dim DsCurrLay As String = Application.GetSystemVariable("CTAB")
            For Each Eitem As Long In SSelectionX
                If (GenOther.InsertGetX(Eitem, DsInsertX, DattridX)) Then
                    GenOther.ObjXdataBackupX(Eitem)
                    GenOther.ObjDeleteX(Eitem)
                    Eitem = GenOther.InsertAddX(DsCurrLay, DsInsertX, DattridX)
                    GenOther.ObjXdataRestoreX(Eitem)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each chosen block is redefined from a file named after the block with ".dwg" appended, found
    ''' through FindInPath. Blocks for which no file is found are skipped without a message. The
    ''' regen runs only when at least one block was redefined. All the work sits inside one
    ''' transaction, which is committed even when nothing was chosen.
    ''' </summary>
    Public Sub Redefine()
        ' // This function will update (specified) a block defintion 
        ' // from a source block available in the directory Tree & Support Files.
        ' // No entity is created.
        SetCommandHelp(ActEdt, "")
        Dim ActDwg As Database = Application.DocumentManager.MdiActiveDocument.Database, BlockDict As Dictionary(Of String, String)
        Using DbTrans As Transaction = ActDbs.TransactionManager.StartTransaction()
            BlockDict = BlockCommentDict(ActDbs, False, False)
            If BlockDict.Count > 0 Then
                Dim Redefined As Integer = 0, SelectStr As String = SelectItem("Select Blocks", BlockDict, True)
                If IsValid(SelectStr) Then
                    Dim BlockList As New List(Of String)(SelectStr.Split(CChar("¦")))
                    For Each BlockName As String In BlockList
                        Dim FileName As String = FindInPath(ActEdt, BlockName + ".dwg", True)
                        If IsValid(FileName) Then
                            If (BlockRedefine.RedefineBlock(ActDwg, BlockName, FileName, True, True, True)) Then
                                EchoString(ActEdt, "DS> Block [" + FileName + "] Redefined.", True)
                                Redefined += 1
                            End If
                        End If
                    Next
                    If (Redefined > 0) Then
                        EchoString(ActEdt, "DS> Total of (" + CStr(Redefined) + ") Blocks Redefined", True)
                        ActEdt.Regen()
                    End If
                End If
            Else
                EchoString(ActEdt, "DS> No Blocks Defined !!!", True)
            End If
            DbTrans.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Swaps each selected insert for an insert of the chosen block while keeping its position,
    ''' average scale, rotation, attribute values and general properties.
    ''' </summary>
    Public Sub Replacement()
        ' // This function will replace the selected insert(s) with the specified
        ' // target block.
        SetCommandHelp(ActEdt, "")
        Dim BlockDict As Dictionary(Of String, String)
        Using BdictTrm As Transaction = ActDbs.TransactionManager.StartTransaction
            BlockDict = BlockCommentDict(ActDbs, False, False)
            BdictTrm.Commit()
        End Using
        If BlockDict.Count > 0 Then
            Dim SelectStr As String = SelectItem("Replacement Block", BlockDict, False)
            If IsValid(SelectStr) Then
                Dim SelectionSet As New List(Of TypedValue)
                SelectionSet.Add(New TypedValue(DxfCode.Start, "INSERT"))
                ActEdt.WriteMessage(vbLf + "DS> Select Inserts to Replace ...")
                Dim Filter As New Bricscad.EditorInput.SelectionFilter(SelectionSet.ToArray)
                Dim SelRes2 As PromptSelectionResult = ActEdt.GetSelection(Filter)
                If (SelRes2.Status = PromptStatus.OK) Then
                    ' Get list of selected ObjectIds 
                    Dim Prompted_Oids As New List(Of ObjectId)(SelRes2.Value.GetObjectIds())
                    Using DbTrans As Transaction = ActDbs.TransactionManager.StartTransaction()
                        ' The target definition is opened once and shared by all replacements in
                        ' the single transaction.
                        Dim BtrNew As BlockTableRecord = BlockRecByName(ActDbs, SelectStr, OpenMode.ForWrite)
                        For Each InsertOid As ObjectId In Prompted_Oids
                            Dim BrefId As BlockReference = InsertOid.GetObject(OpenMode.ForWrite)
                            Dim AttribList = SupExtBlockRef.GetAttributes(BrefId)
                            ' New inserts are always added to ActSpc, whatever space the original
                            ' sits in.
                            Dim NewInsert As BlockReference = SupExtBlockRec.AddInsert(ActSpc, BtrNew, BrefId.Position, _
                                            SupExtScale3d.Average2d(BrefId.ScaleFactors), BrefId.Rotation, AttribList)
                            NewInsert.SetPropertiesFrom(BrefId)
                            ' SwapIdWith hands the original's ObjectId and handle to the new
                            ' insert, so anything that refers to the old insert now refers to its
                            ' replacement. The erase that follows removes the old entity, which
                            ' now carries the new id.
                            BrefId.SwapIdWith(NewInsert.ObjectId, True, True)
                            BrefId.Erase()
                        Next
                        DbTrans.Commit()
                    End Using
                End If
            End If
        Else
            EchoString(ActEdt, "DS> No Blocks Defined !!!", True)
        End If
    End Sub

    ''' <summary>
    ''' Rotates each selected insert about its own insertion point and the Z axis. The angle is
    ''' entered in degrees and converted to radians. An angle of 0 does nothing, and every insert is
    ''' transformed inside one transaction while the progress display advances.
    ''' </summary>
    Public Sub Rotate()
        ' // Rotates any selected inserts about their insertion points.
        SetCommandHelp(ActEdt, "")
        Dim FilterType(0) As Short, SelectedT As String() = New String(0) {}
        SelectedT(0) = "INSERT" : FilterType(0) = DxfCode.Start
        Dim SelectedRefs As List(Of Long) = AcdApp.PmtGetSelection("Select Inserts to Rotate ...", FilterType, SelectedT)
        If (SelectedRefs.Count > 0) Then
            Dim RotaGrad As Double = 0.0
            If (AcdApp.PmtGetReal("DS> Rotation Angle", RotaGrad, RotaGrad)) Then
                If RotaGrad <> 0.0 Then
                    Dim BaseDwg As Database = Application.DocumentManager.MdiActiveDocument.Database
                    Using WorkTrans As Transaction = BaseDwg.TransactionManager.StartTransaction()
                        ProgressInit(ActEdt, "Processing:", SelectedRefs.Count)
                        For Each EnttItem As Long In SelectedRefs
                            Dim WipOid As ObjectId = BaseDwg.GetObjectId(False, New Teigha.DatabaseServices.Handle(EnttItem), 0)
                            Dim WipIref As BlockReference = WipOid.GetObject(OpenMode.ForWrite, False, True)
                            WipIref.TransformBy(Matrix3d.Rotation(Deg2Rad(RotaGrad), New Vector3d(0, 0, 1), WipIref.Position))
                            ProgressBump(ActEdt)
                        Next
                        ProgressStop(ActEdt)
                        WorkTrans.Commit()
                    End Using
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Multiplies each selected insert's scale about its insertion point by the entered factor. A
    ''' factor of 1 does nothing. Example: a factor of 2 applied to an insert scaled 1.5 gives 3,
    ''' with the insertion point unchanged.
    ''' </summary>
    Public Sub Scale()
        ' // Scales any selected inserts about their insertion points. This function 
        ' // does not alter the degree of rotation for inserts.
        SetCommandHelp(ActEdt, "")
        Dim FilterType(0) As Short, SelectedT As String() = New String(0) {}
        SelectedT(0) = "INSERT" : FilterType(0) = DxfCode.Start
        Dim SelectedRefs As List(Of Long) = AcdApp.PmtGetSelection("Select Inserts to Scale ...", FilterType, SelectedT)
        If (SelectedRefs.Count > 0) Then
            Dim ScaleFact As Double = 1.0
            If (AcdApp.PmtGetReal("DS> Scale Factor", ScaleFact, ScaleFact)) Then
                If ScaleFact <> 1.0 Then
                    Dim BaseDwg As Database = Application.DocumentManager.MdiActiveDocument.Database
                    Using WorkTrans As Transaction = BaseDwg.TransactionManager.StartTransaction()
                        ProgressInit(ActEdt, "Processing:", SelectedRefs.Count)
                        For Each EnttItem As Long In SelectedRefs
                            Dim WipOid As ObjectId = BaseDwg.GetObjectId(False, New Teigha.DatabaseServices.Handle(EnttItem), 0)
                            Dim WipIref As BlockReference = WipOid.GetObject(OpenMode.ForWrite, False, True)
                            WipIref.TransformBy(Matrix3d.Scaling(ScaleFact, WipIref.Position))
                            ProgressBump(ActEdt)
                        Next
                        ProgressStop(ActEdt)
                        WorkTrans.Commit()
                    End Using
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the scale of one source insert onto every selected insert. Each target's insert data
    ''' is read, only its Scale is replaced with the source's, and the data is written back through
    ''' InsertUpdateX. All other settings read from the target are written back as they were.
    ''' </summary>
    Public Sub ScaleCopy()
        ' // This function is used to update the SCALE of inserts,
        ' // all other settings of the inserts are retained.
        SetCommandHelp(ActEdt, "")
        Dim BlockX As Long = 0, EnttName As String = "INSERT", Keywords As String = ""
        If (AcdApp.PmtGetObject("DS> Select Source Insert: ", BlockX, Nothing, EnttName, Keywords)) Then
            Dim FTypes As Short() = New Short() {0}
            Dim FData As String() = New String() {"INSERT"}
            Dim SSelectionX As List(Of Long) = AcdApp.PmtGetSelection("DS> Select Inserts to Modify ...", FTypes, FData)
            If (SSelectionX.Count > 0) Then
                Dim DsInsertX As New GenTypeDef.DsInsertX
                GenOther.InsertGetX(BlockX, DsInsertX, Nothing)
                For Each Eitem As Long In SSelectionX
                    Dim DsInsertP As New GenTypeDef.DsInsertX
                    GenOther.InsertGetX(Eitem, DsInsertP, Nothing)
                    DsInsertP.Scale = DsInsertX.Scale
                    GenOther.InsertUpdateX(Eitem, DsInsertP, Nothing, False)
                Next
            End If
        End If
    End Sub
End Module
