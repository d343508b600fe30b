' Commands that work on block references (inserts) in the active drawing: they break linear
' objects at inserts, move a definition's base point, count, import data, convert dynamic inserts,
' insert, relayer, bundle, explode, replace, rotate and scale. Each public Sub is a self-contained
' command. It clears the command help, prompts the user through the active editor and then changes
' objects inside a transaction on the active database, so nothing is kept between commands.
' Selections arrive either as ObjectId lists from the editor or as lists of Long handle values;
' the latter are turned back into ObjectIds through Database.GetObjectId with a new Handle before
' the objects are opened. An Exit Sub inside a transaction's Using block disposes the transaction
' without a commit, so changes made in it up to that point are discarded.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports System.Windows.Forms
Imports Application = Autodesk.AutoCAD.ApplicationServices.Application
Imports ZalvaVio.DotNetSupp
Imports SSet = System.Collections.Generic.List(Of Long)
Imports AcDb = Autodesk.AutoCAD.DatabaseServices

Public Module BlkCmdUtils
    '
#Region "Blocks And InserxtX"
    ''' <summary>
    ''' For each selected insert, finds linear objects that cross a tiny window around the insert's
    ''' position and breaks the first one found at that position. Each insert gets its own
    ''' transaction, so a break is committed before the next insert's crossing selection runs, and
    ''' pieces created by an earlier break can be found by a later insert.
    ''' </summary>
    Public Sub BreatAtPoint()
        SetCommandHelp(ActEdt, "")
        Dim FTypValS As New List(Of TypedValue)
        FTypValS.Add(New TypedValue(DxfCode.Start, "INSERT"))
        EchoString(ActEdt, "DS> Select Breaking Inserts ...", True)
        Dim FSelFil As New SelectionFilter(FTypValS.ToArray)
        Dim FPrstSel As PromptSelectionResult = ActEdt.GetSelection(FSelFil)
        If FPrstSel.Status <> PromptStatus.OK Then Exit Sub
        '
        '- Process
        '
        Dim FObjIDs As New List(Of ObjectId)(FPrstSel.Value.GetObjectIds)
        For Each FObjId As ObjectId In FObjIDs
            Using FTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim FBlkRef As BlockReference = FObjId.GetObject(OpenMode.ForWrite)
                ' The window is 0.2 units square and centred on the insert's X and Y with Z forced
                ' to 0, e.g. an insert at (10,20,5) searches from (9.9,19.9,0) to (10.1,20.1,0).
                ' Crossing selection works in the current view, so inserts whose window is off
                ' screen find nothing.
                Dim FOrigin As New Point3d(FBlkRef.Position.X - 0.1, FBlkRef.Position.Y - 0.1, 0)
                Dim FCorner As New Point3d(FBlkRef.Position.X + 0.1, FBlkRef.Position.Y + 0.1, 0)
                Dim BTypValS As New List(Of TypedValue)
                BTypValS.Add(New TypedValue(DxfCode.Start, ObjPointsLinear))
                Dim BSelFil As New SelectionFilter(BTypValS.ToArray)
                Dim BPrstSel As PromptSelectionResult = ActEdt.SelectCrossingWindow(FOrigin, FCorner, BSelFil)
                If BPrstSel.Status = PromptStatus.OK Then
                    Dim FBrkPtS As New List(Of Point3d)(New Point3d() {FBlkRef.Position})
                    ' Only the first object in the crossing set is broken; any other linear
                    ' objects under the same insert are left alone.
                    Dim BObjId As ObjectId = BPrstSel.Value.GetObjectIds(0)
                    Dim BObjRef As Entity = BObjId.GetObject(OpenMode.ForWrite)
                    Dim FBrkObjS As List(Of ObjectId) = Break(BObjRef, FBrkPtS, False)
                    ' The original object is erased only when Break returned at least one new
                    ' object id; otherwise it stays untouched.
                    If FBrkObjS.Count > 0 Then BObjRef.Erase()
                End If
                FTrans.Commit()
            End Using
        Next
    End Sub
    ''' <summary>
    ''' Makes a picked point the new base of the selected insert's block definition by shifting
    ''' every entity in the definition the opposite way, in block coordinates. It can also move
    ''' every layout-level insert of that definition back so the geometry stays where it was on
    ''' screen, and finishes by committing, regenerating and running ATTSYNC for the block.
    ''' </summary>
    Public Sub ChangeBase()
        SetCommandHelp(ActEdt, "")

        Dim FOpt As New PromptEntityOptions(vbCrLf & "DS> Select Block Reference:")
        FOpt.SetRejectMessage(vbCrLf & "Select an INSERT object !")
        FOpt.AddAllowedClass(GetType(AcDb.BlockReference), True)
        Dim FResult As PromptEntityResult = ActEdt.GetEntity(FOpt)
        If FResult.Status <> PromptStatus.OK Then Exit Sub

        Dim BDb As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using BTx As Transaction = BDb.TransactionManager.StartTransaction
            Dim BInsert As BlockReference = BTx.GetObject(FResult.ObjectId, OpenMode.ForWrite)
            Dim FOpt2 As New PromptPointOptions(vbCrLf & "DS> Pick New Base Point:")
            ' The point prompt rubber-bands from the insert's current position so the user sees
            ' the offset being defined.
            FOpt2.BasePoint = BInsert.Position : FOpt2.UseBasePoint = True
            Dim FResult2 As PromptPointResult = ActEdt.GetPoint(FOpt2)
            If FResult2.Status <> PromptStatus.OK Then Exit Sub
            Dim FKLst As String = ("Yes No")
            Dim FOpt3 As New PromptKeywordOptions(vbCrLf & "DS> Maintain Positions: [" & Replace(FKLst, " ", "/") & "] : ", FKLst)
            FOpt3.AllowNone = True : FOpt3.Keywords.Default = "Yes"
            Dim FResult3 As PromptResult = ActEdt.GetKeywords(FOpt3)
            If FResult3.Status <> PromptStatus.OK Then Exit Sub
            Dim BPntBse As Point3d = FResult2.Value
            ' FXTrn/FYTrn/FZTrn is the world offset from the insert position to the picked point,
            ' and FXDel/FYDel/FZDel is its negation. With the insert at (10,5,0) and a pick at
            ' (12,5,0), the first is (2,0,0) and the second is (-2,0,0).
            Dim FXTrn As Double = BPntBse.X - BInsert.Position.X
            Dim FYTrn As Double = BPntBse.Y - BInsert.Position.Y
            Dim FZTrn As Double = BPntBse.Z - BInsert.Position.Z
            Dim FXDel As Double = BInsert.Position.X - FResult2.Value.X
            Dim FYDel As Double = BInsert.Position.Y - FResult2.Value.Y
            Dim FZDel As Double = BInsert.Position.Z - FResult2.Value.Z
            Dim BBlkRec As BlockTableRecord = BTx.GetObject(BInsert.BlockTableRecord, OpenMode.ForWrite, False)
            ' Every entity in the definition is moved, including attribute definitions, which is
            ' why ATTSYNC runs at the end. The open call forces entities on locked layers open
            ' too.
            For Each BObjId As ObjectId In BBlkRec
                Dim BEnt As Entity = BTx.GetObject(BObjId, OpenMode.ForWrite, False, True)
                ' Transforming the world vector by the inverse block transform puts it into
                ' definition units. For an unrotated insert scaled 2, (-2,0,0) becomes (-1,0,0),
                ' so the geometry that sat at local X=1 (the picked point) moves to the definition
                ' origin.
                Dim BTrnVec As Vector3d = New Vector3d(FXDel, FYDel, FZDel).TransformBy(BInsert.BlockTransform.Inverse())
                Dim BMtx As Matrix3d = Matrix3d.Displacement(BTrnVec)
                BEnt.TransformBy(BEnt.Ecs.PostMultiplyBy(BMtx))
            Next
            '
            '- Update all instances accross all layouts if required.
            '
            If FResult3.StringResult = "Yes" Then
                EchoString(ActEdt, "DS> Updating Inserts Across Layouts ... ", False)
                Dim BBtb As BlockTable = BTx.GetObject(BDb.BlockTableId, OpenMode.ForRead)
                For Each BTblRec As ObjectId In BBtb
                    ' Every block table record is opened for write, but only layout records (model
                    ' and paper spaces) are scanned, so inserts nested inside other block
                    ' definitions are not moved.
                    Dim BBlkRec2 As BlockTableRecord = BTx.GetObject(BTblRec, OpenMode.ForWrite)
                    If Not BBlkRec2.IsLayout Then Continue For
                    For Each BObjId As ObjectId In BBlkRec2
                        Dim BEnt2 As Entity = BTx.GetObject(BObjId, OpenMode.ForWrite, False, True)
                        If TypeOf BEnt2 Is BlockReference Then
                            Dim BRef As BlockReference = BEnt2
                            If BRef.BlockTableRecord = BInsert.BlockTableRecord Then
                                ' The offset is taken into definition units and then out through
                                ' each reference's own transform, so each insert moves by the same
                                ' local amount in its own scale and rotation. In the example
                                ' above, another insert scaled 3 moves by (3,0,0). The picked
                                ' insert moves by (2,0,0), cancelling the definition's -1×2 shift.
                                Dim BTrnVec As Vector3d = New Vector3d(FXTrn, FYTrn, FZTrn).TransformBy(BInsert.BlockTransform.Inverse()).TransformBy(BRef.BlockTransform)
                                Dim BMtx As Matrix3d = Matrix3d.Displacement(BTrnVec)
                                BRef.TransformBy(BRef.Ecs.PostMultiplyBy(BMtx))
                            End If
                        End If
                    Next
                Next
                EchoString(ActEdt, "DS> Updating Inserts Across Layouts ... Done.", True)
            End If
            ' The name is read before the commit because the record cannot be used once the
            ' transaction has ended.
            Dim BBlkNam As String = BBlkRec.Name
            BTx.Commit()
            ActEdt.Regen()
            ' Command echo is switched off so the ATTSYNC call stays quiet on the command line,
            ' and it is set back to 1 afterwards rather than to its earlier value.
            Application.SetSystemVariable("CMDECHO", 0)
            Using FRb As AcDb.ResultBuffer = New AcDb.ResultBuffer
                ' 5005 is the result-buffer type code for a text item. The three strings form the
                ' ATTSYNC command line: the command, the by-name option and the block name.
                FRb.Add(New TypedValue(CInt(5005), "_ATTSYNC"))
                FRb.Add(New TypedValue(CInt(5005), "_N"))
                FRb.Add(New TypedValue(CInt(5005), BBlkNam))
                RunCommand(FRb)
            End Using
            Application.SetSystemVariable("CMDECHO", 1)
        End Using
    End Sub
    ''' <summary>
    ''' Counts the inserts of the block used by one picked insert. It reads the picked insert's
    ''' properties through ObjPropertiesX and uses the "Name" and "IsDynamic" entries to choose
    ''' between a filtered selection and a per-insert name comparison.
    ''' </summary>
    Public Sub CountInserts()
        SetCommandHelp(ActEdt, "")
        Dim FRefId As Long = 0
        Dim FMsg As String = "DS> Select Block to Count: "
        If Not PmtGetObject(FMsg, FRefId, Nothing, "INSERT", "") Then Exit Sub
        Dim FDtaPrp As Dictionary(Of String, String) = ObjPropertiesX(FRefId)
        Dim FRefCnt As UInt32 = 0
        '
        '- Get block name
        '
        Dim FRefNam As String = FDtaPrp.Item("Name")
        Dim FIsDyn As Boolean = CBool(FDtaPrp.Item("IsDynamic"))
        If Not FIsDyn Then '-For standard blocks scan entire database by name.
            ' Group code 0 filters on entity type and group code 2 on the block name stored in the
            ' insert, so the selection size is the count.
            Dim NTyp(0 To 1) As Short, NVal(0 To 1) As String
            NTyp(0) = 0 : NVal(0) = "INSERT"
            NTyp(1) = 2 : NVal(1) = FRefNam
            Dim NIdS As List(Of Long) = GetSelectSetX(NTyp, NVal, "", Nothing)
            FRefCnt = NIdS.Count
        Else '-Must be variation
            Dim NTyp(0 To 0) As Short, NVal(0 To 0) As String
            NTyp(0) = 0 : NVal(0) = "INSERT"
            Dim NIdS As List(Of Long) = GetSelectSetX(NTyp, NVal, "", Nothing)
            ' Every insert's properties are fetched and its "Name" entry is compared with the
            ' picked one without regard to case; this costs one property lookup per insert in the
            ' selection.
            For Each FId As Long In NIdS
                FDtaPrp = ObjPropertiesX(FId)
                Dim FCurNam As String = FDtaPrp.Item("Name")
                If FCurNam.ToUpper = FRefNam.ToUpper Then FRefCnt += 1
            Next
        End If
        EchoString(ActEdt, "DS> [" & FRefCnt.ToString & "] Occurences of block [" & FRefNam & "] found", True)
    End Sub

    ''' <summary>
    ''' Imports rows from a CSV, DBF, XML or XLSX file and applies each row to one insert: an
    ''' existing one found by handle or by attribute value, or a new one added when the row names a
    ''' block. Columns whose names start with a dot drive position, scale, rotation, color, layer
    ''' and linetype. Any other column whose name matches an attribute tag of the insert sets that
    ''' attribute's value.
    ''' </summary>
    Public Sub DataImport()
        Using Ofd As New OpenFileDialog
            '
            '- Setup file selection dialog.
            '
            Ofd.Filter = "All Supported Formats|*.csv;*.dbf;*.xlsx;*.xml|" & _
                         "Comma Separated Ascii (*.csv)|*.csv|" & _
                         "DBase III Database Format (*.dbf)|*.dbf|" & _
                         "Extensible Markup Language (*.xml)|*.xml|" & _
                         "Microsoft Excel Spreadsheet (*.xlsx)|*.xlsx"
            Ofd.Title = "Select Data File"
            Ofd.InitialDirectory = DwgPath(ActEdt)
            If Ofd.ShowDialog <> DialogResult.OK Then Exit Sub
            If GenSystem.FileInUse(Ofd.FileName) Then
                MsgBox("ERROR: Unable to open file, check other" & vbLf & _
                   "applications that may have this file open.", vbExclamation Or MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            Dim FDt As New System.Data.DataTable
            ' The extension is upper-cased before matching, so file-name case does not matter. Any
            ' other extension loads nothing and leaves the table empty, which ends in the "no
            ' rows/columns" message.
            Dim FExt As String = System.IO.Path.GetExtension(Ofd.FileName.ToUpper)
            Select Case FExt
                Case ".CSV"
                    GenDataTable.LoadCSV(FDt, Ofd.FileName)
                Case ".DBF"
                    GenDataTable.LoadDBF(FDt, Ofd.FileName)
                Case ".XML"
                    GenDataTable.LoadXML(FDt, Ofd.FileName)
                Case ".XLSX"
                    GenDataTable.LoadXLSx(FDt, Ofd.FileName)
            End Select
            If FDt.Columns.Count > 0 AndAlso FDt.Rows.Count > 0 Then
                Dim FTagNam As String = "*NONE*"
                ' When the file carries a ".Handle" column, each row is bound directly to the
                ' object with that handle through a new ".ObjectID" column, and no tag is asked
                ' for, so FTagNam stays "*NONE*".
                If FDt.Columns.Contains(".Handle") Then
                    FDt.Columns.Add(".ObjectID", GetType(AcDb.ObjectId))
                    For Each FDr As System.Data.DataRow In FDt.Rows
                        Dim FObj As Object = FDr.Item(".Handle")
                        Dim FObjId As ObjectId = ObjMix2Oid(FObj)
                        FDr.Item(".ObjectID") = FObjId
                    Next
                Else
                    Dim FTagNamS As New List(Of String)
                    FTagNamS.Add("*NONE*")
                    For Each FCol As System.Data.DataColumn In FDt.Columns
                        FTagNamS.Add(FCol.ColumnName)
                    Next
                    FTagNamS.Sort()
                    ' Without handles, the user picks the column to match against attribute text;
                    ' "*NONE*" disables matching so rows can only add new inserts.
                    FTagNam = SelectItem("Select Tag", FTagNamS, False)
                    ' The added ".ObjectID" column starts as DBNull in every row, which sends each
                    ' row into the attribute-matching branch below.
                    FDt.Columns.Add(".ObjectID", GetType(AcDb.ObjectId))
                End If
                Using FTrans As Transaction = ActDbs.TransactionManager.StartTransaction
                    For Each FDr As System.Data.DataRow In FDt.Rows
                        Dim FObjId As ObjectId = ObjectId.Null
                        If Not IsDBNull(FDr.Item(".ObjectID")) Then
                            FObjId = FDr.Item(".ObjectID")
                        Else
                            If FTagNam <> "*NONE*" Then '.Look up object id in d.s to find match.
                                '
                                '- Setup block name
                                '
                                Dim FBlkNam As String = "*"
                                If FDt.Columns.Contains(".BLOCKNAME") Then
                                    FBlkNam = FDr.Item(".BLOCKNAME")
                                End If
                                '
                                '- Select all inserts of given block name.
                                '
                                Dim FTypValS As New List(Of TypedValue)
                                FTypValS.Add(New TypedValue(DxfCode.Start, "INSERT"))
                                FTypValS.Add(New TypedValue(DxfCode.BlockName, FBlkNam))
                                ' HasSubentities (group code 66) set to True keeps only inserts
                                ' that carry attributes.
                                FTypValS.Add(New TypedValue(DxfCode.HasSubentities, True))
                                Dim FSelFil As New SelectionFilter(FTypValS.ToArray)
                                ' A full drawing selection is run once per row, so the import time
                                ' grows with rows times inserts.
                                Dim FPrstSel As PromptSelectionResult = ActEdt.SelectAll(FSelFil)
                                If FPrstSel.Status = PromptStatus.OK Then
                                    Dim FAttVal As String = FDr.Item(FTagNam)
                                    For Each FTmpId As ObjectId In FPrstSel.Value.GetObjectIds
                                        Dim FBlck As BlockReference = FTmpId.GetObject(OpenMode.ForRead)
                                        '
                                        '- Check attribute collection
                                        '
                                        For Each AtRefId As ObjectId In FBlck.AttributeCollection
                                            Dim FAtRef As AcDb.AttributeReference = AtRefId.GetObject(OpenMode.ForWrite)
                                            If FAtRef.Tag.ToUpper = FTagNam.ToUpper Then
                                                ' Tag and value are both compared without regard to
                                                ' case. The first matching attribute ends the
                                                ' attribute loop, and the IsValid check just below
                                                ' then ends the insert loop, so the first matching
                                                ' insert wins.
                                                If FAtRef.TextString.ToUpper = FAttVal.ToUpper Then
                                                    FObjId = FTmpId
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                        If FObjId.IsValid Then
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        End If
                        Dim FBlkRefB As BlockReference = Nothing
                        If FObjId.IsValid Then '-We have a block to work with
                            FBlkRefB = FObjId.GetObject(OpenMode.ForWrite)
                        Else '-Need to add block
                            If FDt.Columns.Contains(".BLOCKNAME") Then
                                Dim FAddNam As String = FDr.Item(".BLOCKNAME")
                                Dim FBlkTblRec As BlockTableRecord = BlockRecByName(ActDbs, FAddNam, OpenMode.ForWrite)
                                ' A new insert is placed at the origin with scale 1 and rotation
                                ' 0; the position and scale columns that follow are what move it
                                ' into place.
                                FBlkRefB = SupExtBlockRec.AddInsert(ActSpc, FBlkTblRec, New Point3d(), 1, 0, Nothing)
                            End If
                        End If
                        ' Rows that match no insert and have no ".BLOCKNAME" are skipped without a
                        ' message.
                        If FBlkRefB Is Nothing Then Continue For

                        ' The flags make position and scale change only when at least one of their
                        ' columns exists. A missing axis then falls back to 0 for position and 1
                        ' for scale, e.g. only ".INSPTX" = 5 moves an insert at (2,3,4) to
                        ' (5,0,0).
                        Dim FChgPos As Boolean = False, FChgScl As Boolean = False

                        Dim FXPos As Double = 0, FYPos As Double = 0, FZPos As Double = 0
                        Dim FXScl As Double = 1, FYScl As Double = 1, FZScl As Double = 1
                        ' The attribute values are read up front, so only columns whose name is
                        ' already a key of this dictionary can change an attribute; other columns
                        ' are ignored.
                        Dim FAttDic As Dictionary(Of String, String) = SupExtBlockRef.GetAttributes(FBlkRefB)

                        For Each FDc As System.Data.DataColumn In FDt.Columns
                            Select Case FDc.ColumnName
                                Case ".INSPTX" '-.Not part of any block x location.
                                    FXPos = FDr.Item(FDc.ColumnName)
                                    FChgPos = True
                                Case ".INSPTY" '-.Not part of any block y location.
                                    FYPos = FDr.Item(FDc.ColumnName)
                                    FChgPos = True
                                Case ".INSPTZ" '-.Not part of any block z location.
                                    FZPos = FDr.Item(FDc.ColumnName)
                                    FChgPos = True
                                Case ".XSCALE" '-.Not part of any block x scale.
                                    FXScl = FDr.Item(FDc.ColumnName)
                                    FChgScl = True
                                Case ".YSCALE" '-Not part of any block y scale.
                                    FYScl = FDr.Item(FDc.ColumnName)
                                    FChgScl = True
                                Case ".ZSCALE" '-Not part of any block z scale.
                                    FZScl = FDr.Item(FDc.ColumnName)
                                    FChgScl = True
                                Case ".ROTATION" '-Not part of any block rotation.
                                    ' The rotation column is taken in degrees and converted to
                                    ' radians; it is assigned directly, turning the insert about
                                    ' its own insertion point.
                                    FBlkRefB.Rotation = Deg2Rad(FDr.Item(FDc.ColumnName))
                                Case ".COLOR"
                                    FBlkRefB.ColorIndex = String2Index(FDr.Item(FDc.ColumnName))
                                Case ".LAYER"
                                    FBlkRefB.LayerId = SupExtDatabase.LayerAdd(ActDbs, FDr.Item(FDc.ColumnName), -1)
                                Case ".LINETYPE"
                                    FBlkRefB.LinetypeId = SupExtDatabase.LtypeAdd(ActDbs, FDr.Item(FDc.ColumnName))
                                Case Else '-Check attribute collection.
                                    If FAttDic.ContainsKey(FDc.ColumnName) Then
                                        FAttDic(FDc.ColumnName) = FDr.Item(FDc.ColumnName)
                                    End If
                            End Select
                        Next

                        If FChgPos Then
                            Dim FInsPos As New Point3d(FXPos, FYPos, FZPos)
                            Dim FCurPos As Point3d = FBlkRefB.Position
                            ' The insert is moved by the vector from its current position to the
                            ' target rather than by assigning Position.
                            Dim FTrnVec As Vector3d = FCurPos.GetVectorTo(FInsPos)
                            FBlkRefB.TransformBy(Matrix3d.Displacement(FTrnVec))
                        End If

                        If FChgScl Then
                            ' The insert is first scaled about its insertion point by the
                            ' reciprocal of Average2d of its current factors and then by Average2d
                            ' of the new factors. If these give 2 and 3, the net change is 1.5.
                            ' The final assignment then sets the exact per-axis factors from the
                            ' row.
                            Dim FCurScl As Double = SupExtScale3d.Average2d(FBlkRefB.ScaleFactors)
                            FBlkRefB.TransformBy(Matrix3d.Scaling(1 / FCurScl, FBlkRefB.Position))
                            FBlkRefB.TransformBy(Matrix3d.Scaling(SupExtScale3d.Average2d(New Scale3d(FXScl, FYScl, FZScl)), FBlkRefB.Position))
                            FBlkRefB.ScaleFactors = New Scale3d(FXScl, FYScl, FZScl)
                        End If
                        ' The attribute dictionary, with the values changed by matching columns,
                        ' is written back after position and scale are settled.
                        Call SupExtBlockRef.SetAttributes(FBlkRefB, FAttDic)
                    Next
                    FTrans.Commit()
                End Using
            Else
                EchoString(ActEdt, "DS> Selected DataSource Has No Rows/Columns !!!", True)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Hands every selected insert, by handle value, to InsertMakeStaticX one at a time; an empty
    ''' selection ends the command.
    ''' </summary>
    Public Sub DynToStatic()
        SetCommandHelp(ActEdt, "")
        Dim NIdS As SSet = PmtGetSelection("DS> Select Inserts...", New Short() {0}, New String() {"INSERT"})
        If NIdS.Count = 0 Then Exit Sub
        Dim NErr As New List(Of GenTypeDef.PointXYZ)
        '
        '- Cycle through list of inserts
        '
        For Each NId As Long In NIdS
            InsertMakeStaticX(NId)
        Next
    End Sub
    ''' <summary>
    ''' Replaces one dynamic insert with a reference to a new, ordinary named block that holds the
    ''' geometry the insert currently shows. The new reference is placed in the current space with
    ''' the old one's position, scale factors, layer, color and rotation, and the original is
    ''' erased. No attribute references are created on the new reference.
    ''' </summary>
    Public Sub DynVisToStd()
        SetCommandHelp(ActEdt, "")
        Dim FInsId As Long
        If Not PmtGetObject("DS> Select Insert: ", FInsId, Nothing, "INSERT", "") Then Exit Sub
        Dim FDb As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using FTx As Transaction = FDb.TransactionManager.StartTransaction
            Dim FBlkRef As BlockReference = FDb.GetObjectId(False, New Handle(FInsId), 0).GetObject(OpenMode.ForWrite)
            If FBlkRef.IsDynamicBlock Then
                Dim FOldTblRec As BlockTableRecord = FTx.GetObject(FBlkRef.DynamicBlockTableRecord, OpenMode.ForRead, False)
                ' Read before the conversion, this is the record the reference displays, and its
                ' entities are copied into the new named definition below.
                Dim FNewTblRec As BlockTableRecord = FTx.GetObject(FBlkRef.BlockTableRecord, OpenMode.ForRead, False)
                ' The default name is the dynamic definition's name plus a date-time key. A
                ' property named "Visibility" (any case) replaces the suffix with its current
                ' value, e.g. a state "Open" on block "Door" proposes "DoorOpen".
                Dim FNewNam As String = FOldTblRec.Name & GenDateTime.DateTimeKey(Nothing)
                For Each FDynPrp As AcDb.DynamicBlockReferenceProperty In FBlkRef.DynamicBlockReferencePropertyCollection
                    If FDynPrp.PropertyName.ToUpper = "VISIBILITY" Then
                        FNewNam = FOldTblRec.Name & CObj(FDynPrp.Value).ToString
                    End If
                Next
                Dim FName As String = InputBox("Enter the new unique block name to use.", "Block Name", FNewNam)
                If GenStrings.IsValid(FName) Then
                    Dim FBlkTbl As BlockTable = FDb.BlockTableId.GetObject(OpenMode.ForWrite)
                    ' An existing name only prints a message; nothing is changed, although the
                    ' transaction is still committed.
                    If Not FBlkTbl.Has(FName) Then
                        FBlkRef.ConvertToStaticBlock()
                        Using FBlkTblRec = New BlockTableRecord
                            FBlkTblRec.Name = FName
                            ' The new record must be in the block table and registered with the
                            ' transaction before its ObjectId can be the target of
                            ' WblockCloneObjects.
                            FBlkTbl.Add(FBlkTblRec)
                            FTx.AddNewlyCreatedDBObject(FBlkTblRec, True)
                            Using FObjIdC As New ObjectIdCollection
                                Using FMap As IdMapping = New IdMapping
                                    For Each FObjId As ObjectId In FNewTblRec
                                        FObjIdC.Add(FObjId)
                                    Next
                                    ' The entities are copied into the new record, not moved: the
                                    ' old record may be shared with other inserts.
                                    FDb.WblockCloneObjects(FObjIdC, FBlkTblRec.ObjectId, FMap, DuplicateRecordCloning.Ignore, False)
                                End Using
                            End Using
                        End Using
                        ' The replacement goes into the current space, which is not necessarily
                        ' the space that owned the original insert.
                        Using FSpcRec As BlockTableRecord = FTx.GetObject(FDb.CurrentSpaceId, OpenMode.ForWrite)
                            Using FBlkRef2 = New BlockReference(FBlkRef.Position, FBlkTbl(FName))
                                '
                                '- Copy all props from original dynamic obj id.
                                '
                                FBlkRef2.ScaleFactors = FBlkRef.ScaleFactors
                                FBlkRef2.Layer = FBlkRef.Layer
                                FBlkRef2.Color = FBlkRef.Color
                                FBlkRef2.Rotation = FBlkRef.Rotation
                                FSpcRec.AppendEntity(FBlkRef2)
                                FTx.AddNewlyCreatedDBObject(FBlkRef2, True)
                            End Using
                        End Using
                        FBlkRef.Erase()
                    Else
                        EchoString(ActEdt, "DS> Designated Name Already Exists!", True)
                    End If
                End If
            Else
                EchoString(ActEdt, "DS> Selected Insert Was Not Dynamic!", True)
            End If
            ' The commit runs on every path, including the not-dynamic and name-taken cases, where
            ' nothing was modified.
            FTx.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Lets the user pick several block definitions from a name/comment list and places one insert
    ''' of each at a picked point, at scale 1 and rotation 0. Each insert is committed in its own
    ''' transaction, so cancelling a later point prompt keeps the inserts already placed and skips
    ''' the rest.
    ''' </summary>
    Public Sub InsertMulti()
        SetCommandHelp(ActEdt, "")
        Dim FDic As Dictionary(Of String, String)
        Using FTx As Transaction = ActDbs.TransactionManager.StartTransaction
            FDic = BlockCommentDict(ActDbs, False, False)
            FTx.Commit()
        End Using
        If FDic.Count <= 0 Then EchoString(ActEdt, "DS> No Blocks Defined !!!", True) : Exit Sub
        Dim FSelStr As String = SelectItem("Select Blocks", FDic, True)
        If Not GenStrings.IsValid(FSelStr) Then Exit Sub
        ' A multi-select result comes back as one string with the names joined by the "¦"
        ' character.
        Dim FBlkNamS As List(Of String) = FSelStr.Split("¦"c).ToList
        For Each FBlkNam As String In FBlkNamS
            Dim FInsOpt As New PromptPointOptions(vbCrLf & "DS> [" & FBlkNam & "] Insertion:")
            Dim FInsRes As PromptPointResult = ActEdt.GetPoint(FInsOpt)
            If FInsRes.Status <> PromptStatus.OK Then Exit Sub
            Using FTx As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim FRecId As BlockTableRecord = BlockRecByName(ActDbs, FBlkNam, OpenMode.ForWrite)
                Dim FBrfId As BlockReference = SupExtBlockRec.AddInsert(ActSpc, FRecId, FInsRes.Value, 1, 0, Nothing)
                FTx.Commit()
            End Using
        Next
    End Sub
    ''' <summary>
    ''' Places repeated inserts of one chosen block, one per picked point, each committed on its
    ''' own, until the point prompt returns anything other than OK.
    ''' </summary>
    Public Sub InsertSingle()
        SetCommandHelp(ActEdt, "")
        Dim FDic As Dictionary(Of String, String)
        Using FTx As Transaction = ActDbs.TransactionManager.StartTransaction
            FDic = BlockCommentDict(ActDbs, False, False)
            FTx.Commit()
        End Using
        If FDic.Count <= 0 Then EchoString(ActEdt, "DS> No Blocks Defined !!!", True) : Exit Sub
        Dim FSelStr As String = SelectItem("Select Block", FDic, False)
        If Not GenStrings.IsValid(FSelStr) Then Exit Sub
        Dim NCnt As Boolean = False
        ' NCnt is never changed, so the loop ends only through the Exit Sub below. With AllowNone
        ' set, pressing Enter returns a None status and ends the command.
        While NCnt = 0
            Dim FInsOpt As New PromptPointOptions(vbCrLf & "DS> Insertion Point:")
            FInsOpt.AllowNone = True
            Dim FInsRes As PromptPointResult = ActEdt.GetPoint(FInsOpt)
            If FInsRes.Status <> PromptStatus.OK Then Exit Sub
            Using FTx As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim FRecId As BlockTableRecord = BlockRecByName(ActDbs, FSelStr, OpenMode.ForWrite)
                Dim FBrfId As BlockReference = SupExtBlockRec.AddInsert(ActSpc, FRecId, FInsRes.Value, 1, 0, Nothing)
                FTx.Commit()
            End Using
        End While
    End Sub
    ''' <summary>
    ''' Puts each selected insert on a layer named after the text of one chosen attribute tag and
    ''' creates the layer when it is missing. Inserts that lack the tag, or whose value fails
    ''' GenStrings.IsValid, keep their layer.
    ''' </summary>
    Public Sub LayerByAttr()
        SetCommandHelp(ActEdt, "")
        Dim NIdS As List(Of Long) = PmtGetSelection("DS> Select Inserts to Process...", New Short() {0}, New String() {"INSERT"})
        If NIdS.Count = 0 Then Exit Sub
        Dim FTagNams As New List(Of String)
        Dim FDb As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using FTx As Transaction = FDb.TransactionManager.StartTransaction
            '
            ' Look for all unique attribute tag names
            '
            For Each FValId As Long In NIdS
                Dim FBlkRef As BlockReference = FDb.GetObjectId(False, New Handle(FValId), 0).GetObject(OpenMode.ForRead, False)
                For Each FAttRefId As ObjectId In FBlkRef.AttributeCollection
                    Dim FAttRef As AcDb.AttributeReference = FAttRefId.GetObject(OpenMode.ForRead)
                    ' Tags are gathered upper-cased, so "Room" and "ROOM" on different inserts
                    ' appear once in the pick list.
                    If Not FTagNams.Contains(FAttRef.Tag.ToUpper) Then FTagNams.Add(FAttRef.Tag.ToUpper)
                Next
            Next
            FTagNams.Sort()
            Dim FSelTag As String = SelectItem("Select Tag", GenStrings.ToDictionary(FTagNams, ""), False)
            ' Cancelling here leaves the transaction uncommitted, but nothing has been modified
            ' yet.
            If Not GenStrings.IsValid(FSelTag) Then Exit Sub
            '
            '- Get associated text values.
            '
            For Each FValId As Long In NIdS
                Dim FSelVal As String = ""
                Dim FBlkRef As BlockReference = FDb.GetObjectId(False, New Handle(FValId), 0).GetObject(OpenMode.ForRead, False)
                For Each FAttRefId As ObjectId In FBlkRef.AttributeCollection
                    Dim FAttRef As AcDb.AttributeReference = FAttRefId.GetObject(OpenMode.ForRead)
                    ' Only the first attribute with the chosen tag counts; later duplicates on the
                    ' same insert are ignored.
                    If FAttRef.Tag.ToUpper = FSelTag Then FSelVal = FAttRef.TextString : Exit For
                Next
                If GenStrings.IsValid(FSelVal) Then
                    Dim FLayId As ObjectId = ObjectId.Null
                    Dim FLtbRec As AcDb.LayerTable = FDb.LayerTableId.GetObject(OpenMode.ForWrite)
                    ' Checking Has first avoids adding a second record with the same name when
                    ' several inserts share a value.
                    If Not FLtbRec.Has(FSelVal) Then
                        Using FLtbRec2 = New LayerTableRecord
                            FLtbRec2.Name = FSelVal
                            FLtbRec.Add(FLtbRec2)
                            FTx.AddNewlyCreatedDBObject(FLtbRec2, True)
                            FLayId = FLtbRec2.ObjectId
                        End Using
                    End If
                    ' The insert was opened for read during the scan and must be upgraded before
                    ' its layer can be set. The layer is then looked up by name, which covers both
                    ' existing and just-created layers.
                    FBlkRef.UpgradeOpen()
                    FBlkRef.LayerId = FLtbRec(FSelVal)
                End If
            Next
            FTx.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Moves any selected entities into a new anonymous block definition and puts back a single
    ''' reference to it. The definition's origin and the reference's position are the same point, so
    ''' the geometry stays where it was: with the point P, a clone at world (P+3,0) sits 3 units
    ''' from the origin and is drawn back at P+3 by the reference at P with scale 1.
    ''' </summary>
    Public Sub MakeAnonymous()
        SetCommandHelp(ActEdt, "")
        Dim FTypvs As New List(Of TypedValue)
        FTypvs.Add(New TypedValue(DxfCode.Start, "*"))
        Dim FSelFil As New SelectionFilter(FTypvs.ToArray)
        Dim FPrstSel As PromptSelectionResult = ActEdt.GetSelection(FSelFil)
        If FPrstSel.Status <> PromptStatus.OK Then Exit Sub
        Dim FInsOpt As New PromptPointOptions(vbCrLf & "DS> Insertion Point: <0,0,0>:")
        FInsOpt.AllowNone = True
        Dim FInsRes As PromptPointResult = ActEdt.GetPoint(FInsOpt)
        ' Both OK and None (Enter, matching the advertised 0,0,0 default) are accepted; any other
        ' status ends the command before anything is changed.
        If FInsRes.Status <> PromptStatus.OK AndAlso FInsRes.Status <> PromptStatus.None Then Exit Sub
        Dim FRefIdLst As New List(Of ObjectId)(FPrstSel.Value.GetObjectIds)
        Using FTx As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim FBlkTblRec As BlockTableRecord = BlockAddAnon(ActDbs)
            FBlkTblRec.Origin = FInsRes.Value
            For Each FObjId As ObjectId In FRefIdLst
                Dim FEntId As Entity = FObjId.GetObject(OpenMode.ForWrite)
                ' Clone gives an in-memory copy that belongs to no database until it is appended
                ' to the new record and added to the transaction. The original is erased only
                ' after its copy is in place.
                Dim FEntCln As Entity = FEntId.Clone
                FBlkTblRec.AppendEntity(FEntCln)
                FTx.AddNewlyCreatedDBObject(FEntCln, True)
                FEntId.Erase()
            Next
            EchoString(ActEdt, "DS> Inserting One Instance ... ", True)
            Dim NInsref As BlockReference = SupExtBlockRec.AddInsert(ActSpc, FBlkTblRec, FInsRes.Value, 1, 0, Nothing)
            FTx.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Explodes one MInsertBlock into separate block references, one per row and column cell, then
    ''' erases the original and reports how many were made. Each new reference uses the minsert's
    ''' rotation, a single scale from Average2d of its factors and its general properties via
    ''' SetPropertiesFrom.
    ''' </summary>
    Public Sub Minsert()
        SetCommandHelp(ActEdt, "")
        Dim FOpt As New PromptEntityOptions(vbCrLf & "DS> Select Minsert to Explode:")
        FOpt.SetRejectMessage(vbCrLf & "Select an INSERT object !")
        FOpt.AddAllowedClass(GetType(AcDb.MInsertBlock), True)
        Dim FRes As PromptEntityResult = ActEdt.GetEntity(FOpt)
        If FRes.Status <> PromptStatus.OK Then Exit Sub
        Dim FCnt As Integer = 0
        Using FTx As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim FMInsId As AcDb.MInsertBlock = FRes.ObjectId.GetObject(OpenMode.ForWrite)
            Dim FBlkRec As BlockTableRecord = FMInsId.BlockTableRecord.GetObject(OpenMode.ForRead)
            ' Rows and columns are clamped to at least 1, so a zero count still yields one insert
            ' in that direction.
            Dim FRows As Integer = System.Math.Max(CInt(FMInsId.Rows), 1)
            Dim FCols As Integer = System.Math.Max(CInt(FMInsId.Columns), 1)
            Dim FAngZ As Double = Math2Azimuth(FMInsId.Rotation)
            For FRow As Integer = 0 To FRows - 1
                ' Each row's start point is offset from the minsert position along the angle FAngZ
                ' + 270 by RowSpacing times the row index. Columns are then offset from that start
                ' along FAngZ by ColumnSpacing times the column index. Two rows of three columns
                ' give six inserts and a reported total of 6.
                Dim FInsPnt As Point3d = SupExtMath.PntPolar(FMInsId.Position, FAngZ + 270, FMInsId.RowSpacing * FRow, Double.MinValue)
                For FCol As Integer = 0 To FCols - 1
                    Dim FInsPt As Point3d = SupExtMath.PntPolar(FInsPnt, FAngZ, FMInsId.ColumnSpacing * FCol, Double.MinValue)
                    Dim FNewBrf As BlockReference = SupExtBlockRec.AddInsert(ActSpc, FBlkRec, FInsPt, SupExtScale3d.Average2d(FMInsId.ScaleFactors), FMInsId.Rotation, Nothing)
                    FNewBrf.SetPropertiesFrom(FMInsId)
                    FCnt += 1
                Next
            Next
            FMInsId.Erase()
            FTx.Commit()
        End Using
        EchoString(ActEdt, "DS> Total of (" & FCnt & ") Inserts Created", True)
    End Sub
    ''' <summary>
    ''' Lists the properties of an entity picked inside a block or xref, but only when it sits
    ''' exactly one container deep; deeper picks and plain picks list nothing.
    ''' </summary>
    Public Sub NestedList()
        SetCommandHelp(ActEdt, "")
        Dim FTlz As Boolean = False
        Dim FNopt As New PromptNestedEntityOptions(vbCrLf & "DS> Pick Object in Block/Xref:")
        Dim FRes As PromptNestedEntityResult = ActEdt.GetNestedEntity(FNopt)
        If FRes.Status <> PromptStatus.OK Then Exit Sub
        Using FTx As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim FContainers As New AcDb.ObjectIdCollection(FRes.GetContainers)
            If FContainers.Count = 1 Then
                Dim FEnt2 As Entity = FRes.ObjectId.GetObject(OpenMode.ForRead)
                EchoString(ActEdt, vbCrLf, True)
                FEnt2.List()
            End If
            FTx.Commit()
        End Using
    End Sub
    '
    Public Sub ReInsert()
        ' Deletes and re-adds each selected insert through InsertGetX and InsertAddX, carrying its
        ' extended data over. The data must be backed up before ObjDeleteX and restored onto the
        ' new handle that InsertAddX returns, so the order of the four calls matters. Inserts for
        ' which InsertGetX returns False are left untouched.
        SetCommandHelp(ActEdt, "")
        Dim NIdS As SSet = PmtGetSelection("DS> Select Inserts to Reinsert...", New Short() {0}, New String() {"INSERT"})
        If NIdS.Count = 0 Then Exit Sub
        Dim NInsX As New GenTypeDef.DsInsertX
        Dim NCrLot As New Dictionary(Of String, String)

        ' The current layout is read once, so every re-added insert goes to the layout that was
        ' active when the command began.
        Dim NCurTab As String = Application.GetSystemVariable("CTAB")
        For Each NId As Long In NIdS
            If InsertGetX(NId, NInsX, NCrLot) Then
                ObjXdataBackupX(NId)
                ObjDeleteX(NId)
                NId = InsertAddX(NCurTab, NInsX, NCrLot)
                ObjXdataRestoreX(NId)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reloads chosen block definitions from drawing files named after the blocks and found through
    ''' FindInPath, inside one transaction. Names without a file are skipped without a message, and
    ''' a regen runs only when at least one block was redefined.
    ''' </summary>
    Public Sub Redefine()
        SetCommandHelp(ActEdt, "")
        Dim FDb As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using FTx As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim FDic As Dictionary(Of String, String) = BlockCommentDict(ActDbs, False, False)
            ' Exiting here leaves the transaction uncommitted; it has only been read from.
            If FDic.Count <= 0 Then EchoString(ActEdt, "DS> No Blocks Defined !!!", True) : Exit Sub
            Dim FRetCnt As Integer = 0
            Dim FSelStr As String = SelectItem("Select Blocks", FDic, True)
            If GenStrings.IsValid(FSelStr) Then
                Dim FBlkNamS As List(Of String) = FSelStr.Split("¦"c).ToList
                For Each FBlkNam As String In FBlkNamS
                    Dim FBlkPth As String = FindInPath(ActEdt, FBlkNam & ".dwg", True)
                    If Not GenStrings.IsValid(FBlkPth) Then Continue For
                    If BlockRedefine.Process(FDb, FBlkNam, FBlkPth, True, True, True) Then
                        EchoString(ActEdt, "DS> Block [" & FBlkPth & "] Redefined.", True)
                        FRetCnt += 1
                    End If
                Next
                If FRetCnt > 0 Then
                    EchoString(ActEdt, "DS> Total of (" & FRetCnt & ") Blocks Redefined", True)
                    ActEdt.Regen()
                End If
            End If
            FTx.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Replaces selected inserts with inserts of one chosen block. Each replacement keeps the old
    ''' position, rotation, general properties and attribute values, and uses Average2d of the old
    ''' scale factors as its single scale.
    ''' </summary>
    Public Sub Replacement()
        SetCommandHelp(ActEdt, "")
        Dim FDic As Dictionary(Of String, String)
        Using FTx As Transaction = ActDbs.TransactionManager.StartTransaction
            FDic = BlockCommentDict(ActDbs, False, False)
            FTx.Commit()
        End Using
        If FDic.Count <= 0 Then EchoString(ActEdt, "DS> No Blocks Defined !!!", True) : Exit Sub
        Dim FSelStr As String = SelectItem("Replacement Block", FDic, False)
        If Not GenStrings.IsValid(FSelStr) Then Exit Sub
        '
        '- Pick inserts to replace.
        '
        Dim FTypvs As New List(Of TypedValue)
        FTypvs.Add(New TypedValue(DxfCode.Start, "INSERT"))
        ActEdt.WriteMessage(vbLf & "DS> Select Inserts to Replace ...")
        Dim FSelFil As New SelectionFilter(FTypvs.ToArray)
        Dim FPrstSel As PromptSelectionResult = ActEdt.GetSelection(FSelFil)
        If FPrstSel.Status <> PromptStatus.OK Then Exit Sub
        Dim FRefIds As New List(Of ObjectId)(FPrstSel.Value.GetObjectIds)
        Using FTx As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim FBlkRec As BlockTableRecord = BlockRecByName(ActDbs, FSelStr, OpenMode.ForWrite)
            For Each FObjId As ObjectId In FRefIds
                Dim FRef As BlockReference = FObjId.GetObject(OpenMode.ForWrite)
                Dim FRefAttDic As Dictionary(Of String, String) = SupExtBlockRef.GetAttributes(FRef)
                Dim NInsref As BlockReference = SupExtBlockRec.AddInsert(ActSpc, FBlkRec, FRef.Position, SupExtScale3d.Average2d(FRef.ScaleFactors), FRef.Rotation, FRefAttDic)
                NInsref.SetPropertiesFrom(FRef)
                ' SwapIdWith gives the new reference the old one's ObjectId and handle, so
                ' anything that refers to the original by id or handle (a ".Handle" column in
                ' DataImport, for instance) now reaches the replacement. The erase that follows
                ' removes the old entity, which now carries the other id.
                FRef.SwapIdWith(NInsref.ObjectId, True, True)
                FRef.Erase()
            Next
            FTx.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Rotates each selected insert about its own insertion point around the world Z axis by an
    ''' angle entered in degrees. A zero angle ends the command; 90 becomes a rotation of pi/2
    ''' radians.
    ''' </summary>
    Public Sub Rotate()
        SetCommandHelp(ActEdt, "")
        Dim NIdS As SSet = PmtGetSelection("Select Inserts to Rotate ...", New Short() {0}, New String() {"INSERT"})
        If NIdS.Count = 0 Then Exit Sub
        Dim NAng As Double = 0
        If Not PmtGetReal("DS> Rotation Angle", NAng, NAng) OrElse NAng = 0 Then Exit Sub
        Dim NDb As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using NTx As Transaction = NDb.TransactionManager.StartTransaction
            ProgressInit(ActEdt, "Processing:", NIdS.Count)
            For Each NId As Long In NIdS
                Dim NObjId As ObjectId = NDb.GetObjectId(False, New Handle(NId), 0)
                ' Inserts on locked layers are forced open, so they are rotated too.
                Dim NBlkRf As BlockReference = NObjId.GetObject(OpenMode.ForWrite, False, True)
                NBlkRf.TransformBy(Matrix3d.Rotation(Deg2Rad(NAng), New Vector3d(0, 0, 1), NBlkRf.Position))
                ProgressBump(ActEdt)
            Next
            ProgressStop(ActEdt)
            NTx.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Scales each selected insert uniformly about its insertion point by the entered factor. A
    ''' factor of exactly 1 ends the command, and 2 turns factors (1,1,1) into (2,2,2) while leaving
    ''' the insertion point where it was.
    ''' </summary>
    Public Sub Scale()
        SetCommandHelp(ActEdt, "")
        Dim NIdS As SSet = PmtGetSelection("Select Inserts to Scale ...", New Short() {0}, New String() {"INSERT"})
        If NIdS.Count = 0 Then Exit Sub
        Dim NScl As Double = 1
        If Not PmtGetReal("DS> Scale Factor", NScl, NScl) OrElse NScl = 1 Then Exit Sub
        Dim NDb As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using NTx As Transaction = NDb.TransactionManager.StartTransaction
            ProgressInit(ActEdt, "Processing:", NIdS.Count)
            For Each NId As Long In NIdS
                Dim NObjId As ObjectId = NDb.GetObjectId(False, New Handle(NId), 0)
                ' Locked layers are forced open here as well, so those inserts are scaled too.
                Dim NBlkRf As BlockReference = NObjId.GetObject(OpenMode.ForWrite, False, True)
                NBlkRf.TransformBy(Matrix3d.Scaling(NScl, NBlkRf.Position))
                ProgressBump(ActEdt)
            Next
            ProgressStop(ActEdt)
            NTx.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Copies only the Scale value from one source insert onto each selected insert, leaving their
    ''' other settings as read by InsertGetX.
    ''' </summary>
    Public Sub ScaleCopy()
        SetCommandHelp(ActEdt, "")
        Dim NSouId As Long = 0L
        Dim NMsgSrc As String = "DS> Select Source Insert: "
        If Not PmtGetObject(NMsgSrc, NSouId, Nothing, "INSERT", "") Then Exit Sub
        Dim NIdS As List(Of Long) = PmtGetSelection("DS> Select Inserts to Modify ...", New Short() {0}, New String() {"INSERT"})
        If NIdS.Count = 0 Then Exit Sub
        Dim NSouX As New GenTypeDef.DsInsertX : InsertGetX(NSouId, NSouX, Nothing)
        Dim NDetX As GenTypeDef.DsInsertX
        For Each NId As Long In NIdS
            ' A fresh record is made for every target so values read for one insert cannot carry
            ' over to the next.
            NDetX = New GenTypeDef.DsInsertX
            InsertGetX(NId, NDetX, Nothing)
            NDetX.Scale = NSouX.Scale
            InsertUpdateX(NId, NDetX, Nothing, False)
        Next
    End Sub
#End Region
End Module
