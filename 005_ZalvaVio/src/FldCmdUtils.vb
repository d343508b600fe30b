' Commands that work with text fields in the active drawing. StripAll is the one member outside
' the #If False regions, so it is the only one compiled; it turns field-driven text in selected
' dimensions, attributes, multileaders, mtext, text and tables into static text. The disabled
' members do four jobs: they build field codes that reference other objects' TextString, combine
' them in \AcExpr expressions, link table cells to new mtext, re-evaluate layout fields and trace
' a field back to the objects it names. Each command prompts through ActEdt first, then edits
' inside a transaction committed once at the end. Where an entity's field object is needed, it is
' reached through the extension dictionary, then ACAD_FIELD, then TEXT.
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports System.Drawing

Imports DotNetSupp

Partial Public Module FldCmdUtils

#If False Then ' Combine below repeats 007/FldCmdUtils.vb, which is built; StripAll's body is this file's
    ''' <summary>
    ''' Lets the user pick an arithmetic or join mode and builds one field code from the chosen
    ''' annotations. It then either places that code in a new mtext or swaps it into an existing
    ''' annotation, and the chosen mode is remembered in the registry under ZalvaVio/AnnFldCom.
    ''' </summary>
    Public Sub Combine()

        SetCommandHelp(ActEdt, "")

        Const ThisSub As String = "AnnFldCom"

        ' Format switch appended after " \f " to every \AcExpr result; Join builds its code
        ' without it.
        Const FldCodRd2 As String = "%lu6"

        Const FldHed00 As String = "%<"
        ' FldHed01, an object id and FldHed02 together form one reference to another object's
        ' TextString; \AcExpr wraps several such references in an outer %< ... >% so their values
        ' are combined as an expression.
        Const FldHed01 As String = "%<\AcObjProp Object(%<\_ObjId "
        Const FldHed02 As String = ">%).TextString>%"

        Dim NewMthOpt As New PromptKeywordOptions("DS> Combine Option:")
        NewMthOpt.Keywords.Add("Add"     ) : NewMthOpt.Keywords.Add("Subtract")
        NewMthOpt.Keywords.Add("Multiply") : NewMthOpt.Keywords.Add("Divide"  )
        NewMthOpt.Keywords.Add("Total"   ) : NewMthOpt.Keywords.Add("Join"    )
        ' The default is the mode saved by the last run, falling back to Add.
        NewMthOpt.Keywords.Default = GenRegistry.RegGetValue("ZalvaVio", ThisSub, "MthOpt", "Add")

        Dim MthOpt As PromptResult = ActEdt.GetKeywords(NewMthOpt)
        If MthOpt.Status <> PromptStatus.OK Then Exit Sub

        ' Stays as assigned here when any prompt below is cancelled, because each cancel leaves
        ' the Select through Exit Select before Fields is built; the IsValid check later decides
        ' whether anything is placed.
        Dim Fields As String = ""

        Select Case MthOpt.StringResult

            Case "Add"
                Dim NewElbOptNum01 As New PromptNestedEntityOptions(vbCrLf & "DS> Numeric Annotation:")
                Dim NewElbResNum01 As PromptNestedEntityResult = ActEdt.GetNestedEntity(NewElbOptNum01) : If NewElbResNum01.Status <> PromptStatus.OK Then Exit Select
                Dim NewElbOptNum02 As New PromptNestedEntityOptions(vbCrLf & "DS> Add Annotation:")
                Dim NewElbResNum02 As PromptNestedEntityResult = ActEdt.GetNestedEntity(NewElbOptNum02) : If NewElbResNum02.Status <> PromptStatus.OK Then Exit Select
                ' Example: picking A then B yields FldHed00, \AcExpr, ref(A), +, ref(B), then the
                ' format switch and closing >%. Here each ref is FldHed01, the AsString form of
                ' the id, and FldHed02.
                Fields = FldHed00 & "\AcExpr " & FldHed01 & AsString(NewElbResNum01.ObjectId) & FldHed02 & "+" & FldHed01 & AsString(NewElbResNum02.ObjectId) & FldHed02 & " \f " & GenStrings.InQuotes(FldCodRd2, """") & ">%"

            Case "Subtract"
                Dim NewElbOptNum01 As New PromptNestedEntityOptions(vbCrLf & "DS> Numeric Annotation:")
                Dim NewElbResNum01 As PromptNestedEntityResult = ActEdt.GetNestedEntity(NewElbOptNum01) : If NewElbResNum01.Status <> PromptStatus.OK Then Exit Select
                Dim NewElbOptNum02 As New PromptNestedEntityOptions(vbCrLf & "DS> Subtract Annotation:")
                Dim NewElbResNum02 As PromptNestedEntityResult = ActEdt.GetNestedEntity(NewElbOptNum02) : If NewElbResNum02.Status <> PromptStatus.OK Then Exit Select
                ' Same shape as Add with "-" as the operator; the first pick is always the left
                ' operand, so pick order decides the sign.
                Fields = FldHed00 & "\AcExpr " & FldHed01 & AsString(NewElbResNum01.ObjectId) & FldHed02 & "-" & FldHed01 & AsString(NewElbResNum02.ObjectId) & FldHed02 & " \f " & GenStrings.InQuotes(FldCodRd2, """") & ">%"

            Case "Multiply"
                Dim NewElbOptNum01 As New PromptNestedEntityOptions(vbCrLf & "DS> Numeric Annotation:")
                Dim NewElbResNum01 As PromptNestedEntityResult = ActEdt.GetNestedEntity(NewElbOptNum01) : If NewElbResNum01.Status <> PromptStatus.OK Then Exit Select
                Dim NewElbOptNum02 As New PromptNestedEntityOptions(vbCrLf & "DS> Multiply By Annotation:")
                Dim NewElbResNum02 As PromptNestedEntityResult = ActEdt.GetNestedEntity(NewElbOptNum02) : If NewElbResNum02.Status <> PromptStatus.OK Then Exit Select
                Fields = FldHed00 & "\AcExpr " & FldHed01 & AsString(NewElbResNum01.ObjectId) & FldHed02 & "*" & FldHed01 & AsString(NewElbResNum02.ObjectId) & FldHed02 & " \f " & GenStrings.InQuotes(FldCodRd2, """") & ">%"

            Case "Divide"
                Dim NewElbOptNum01 As New PromptNestedEntityOptions(vbCrLf & "DS> Numeric Annotation:")
                Dim NewElbResNum01 As PromptNestedEntityResult = ActEdt.GetNestedEntity(NewElbOptNum01) : If NewElbResNum01.Status <> PromptStatus.OK Then Exit Select
                Dim NewElbOptNum02 As New PromptNestedEntityOptions(vbCrLf & "DS> Divide By Annotation:")
                Dim NewElbResNum02 As PromptNestedEntityResult = ActEdt.GetNestedEntity(NewElbOptNum02) : If NewElbResNum02.Status <> PromptStatus.OK Then Exit Select
                ' The first pick is the dividend and the second the divisor, in the same layout as
                ' the other operators.
                Fields = FldHed00 & "\AcExpr " & FldHed01 & AsString(NewElbResNum01.ObjectId) & FldHed02 & "/" & FldHed01 & AsString(NewElbResNum02.ObjectId) & FldHed02 & " \f " & GenStrings.InQuotes(FldCodRd2, """") & ">%"

            Case "Total"
                Dim TheseFilters As New List(Of TypedValue)
                ' The DXF group 0 filter limits the selection to mtext, multileaders and
                ' single-line text.
                TheseFilters.Add(New TypedValue(0, "MTEXT,MULTILEADER,TEXT"))
                ActEdt.WriteMessage(vbLf & "DS> Select Annotation Objects ...")
                Dim FilterList As New SelectionFilter(TheseFilters.ToArray)
                Dim ObjectSSet As PromptSelectionResult = ActEdt.GetSelection(FilterList) : If ObjectSSet.Status <> PromptStatus.OK Then Exit Select
                Dim ObjectIDs As New List(Of ObjectId)(ObjectSSet.Value.GetObjectIds)
                Fields = FldHed00 & "\AcExpr "
                For IdxObj As Integer = 0 To ObjectIDs.Count - 1
                    ' IIf appends "+" after every reference but the last, so three objects give
                    ' ref1+ref2+ref3 in selection-set order.
                    Fields += FldHed01 & AsString(ObjectIDs.Item(IdxObj)) & FldHed02 : Fields += IIf(IdxObj < ObjectIDs.Count - 1, "+", "")
                Next IdxObj
                Fields += " \f " & GenStrings.InQuotes(FldCodRd2, """") & ">%"

            Case "Join"
                Dim TheseFilters As New List(Of TypedValue)
                TheseFilters.Add(New TypedValue(0, "MTEXT,MULTILEADER,TEXT"))
                ActEdt.WriteMessage(vbLf & "DS> Select Annotation Objects ...")
                Dim FilterList As New SelectionFilter(TheseFilters.ToArray)
                Dim ObjectSSet As PromptSelectionResult = ActEdt.GetSelection(FilterList) : If ObjectSSet.Status <> PromptStatus.OK Then Exit Select
                Dim ObjectIDs As New List(Of ObjectId)(ObjectSSet.Value.GetObjectIds)
                ' AllowSpaces lets a single space, the stored default, or a phrase be the
                ' separator; the default is the separator used last time.
                Dim SprStrOpt As New PromptStringOptions(vbCrLf & "DS> Separator String:") : SprStrOpt.AllowSpaces = True : SprStrOpt.DefaultValue = GenRegistry.RegGetValue("ZalvaVio", ThisSub, "MidOpt", " ")
                Dim SprStrRes As PromptResult = ActEdt.GetString(SprStrOpt) : If SprStrRes.Status <> PromptStatus.OK Then Exit Select
                Dim Separator As String = SprStrRes.StringResult
                For IdxObj As Integer = 0 To ObjectIDs.Count - 1
                    ' Join concatenates plain references with no \AcExpr wrapper or format switch,
                    ' so the texts are joined as strings: ref1, separator, ref2, and so on.
                    Fields += FldHed01 & AsString(ObjectIDs.Item(IdxObj)) & FldHed02 : Fields += IIf(IdxObj < ObjectIDs.Count - 1, Separator, "")
                Next IdxObj
                ' Saved only after a successful Join, so cancelling the separator prompt keeps the
                ' earlier value.
                GenRegistry.RegPutValue("ZalvaVio", ThisSub, "MidOpt", Separator)
        End Select

        If GenStrings.IsValid(Fields) Then
            ' The Existing keyword puts the field into an annotation already in the drawing
            ' instead of creating new mtext.
            Dim ElbOptMth As New PromptPointOptions(vbCrLf & "DS> Upper Left Corner of Mtext:") : ElbOptMth.Keywords.Add("Existing")
            Dim ElbResMth As PromptPointResult = ActEdt.GetPoint(ElbOptMth)

            If ElbResMth.Status = PromptStatus.OK Then

                ' ORTHOMODE is forced on for the second pick so the rotation snaps orthogonally;
                ' the earlier value is restored after that pick whether or not it succeeded.
                Dim OrthoModeVal As Short : OrthoModeVal = CShort(Application.GetSystemVariable("ORTHOMODE")) : Application.SetSystemVariable("ORTHOMODE", CShort(1))
                Dim ElbOptAng As New PromptPointOptions(vbCrLf & "DS> Second Point for Rotation & Width:") : ElbOptAng.UseBasePoint = True : ElbOptAng.BasePoint = ElbResMth.Value
                Dim ElbResAng As PromptPointResult = ActEdt.GetPoint(ElbOptAng)

                If ElbResAng.Status = PromptStatus.OK Then
                    Using Transact As Transaction = ActDbs.TransactionManager.StartTransaction
                        Dim ObjectId As ObjectId = ActDbs.CurrentSpaceId
                        Dim BlkTblRcd As BlockTableRecord = ObjectId.GetObject(OpenMode.ForWrite)
                        ' The second point sets both the angle (AngleMath) and the width
                        ' (Distance) of the mtext; for example, points (0,0) and (10,0) give a
                        ' 10-unit width.
                        Dim TextMth As New MText : TextMth.SetDatabaseDefaults : TextMth.Location = ElbResMth.Value
                        TextMth.Rotation = SupExtMath.AngleMath(ElbResMth.Value, ElbResAng.Value)
                        TextMth.Width = SupExtMath.Distance(ElbResMth.Value, ElbResAng.Value, False)
                        ' The mtext is appended to the current space and registered with the
                        ' transaction before SetField, so the field attaches to an entity already
                        ' in the database.
                        BlkTblRcd.AppendEntity(TextMth) : Transact.AddNewlyCreatedDBObject(TextMth, True)
                        ' Evaluate fills the field's value before it is attached; the field itself
                        ' is registered with the transaction only after SetField.
                        Dim TheFld As New Field(Fields) : TheFld.Evaluate()
                        TextMth.SetField(TheFld)
                        Transact.AddNewlyCreatedDBObject(TheFld, True)
                        Transact.Commit()
                    End Using
                End If
                Application.SetSystemVariable("ORTHOMODE", OrthoModeVal)

            ElseIf ElbResMth.Status = PromptStatus.Keyword Then

                Dim ElbOptFxd As New PromptNestedEntityOptions(vbCrLf & "DS> Existing Annotation:")
                Dim ElbResFxd As PromptNestedEntityResult = ActEdt.GetNestedEntity(ElbOptFxd)

                If ElbResFxd.Status = PromptStatus.OK Then
                    Using Transact As Transaction = ActDbs.TransactionManager.StartTransaction
                        Dim ObjectId As ObjectId = ElbResFxd.ObjectId
                        Dim ElbTxtEdt As Entity = ObjectId.GetObject(OpenMode.ForWrite)

                        ' Before replacement, every child of the entity's current top-level field
                        ' is erased; the top-level field is then replaced by the SetField call
                        ' below.
                        If ElbTxtEdt.HasFields = True Then
                            ObjectId = ElbTxtEdt.ExtensionDictionary
                            Dim FldDicBas As DBDictionary = ObjectId.GetObject(OpenMode.ForRead)
                            ObjectId = FldDicBas.GetAt("ACAD_FIELD")
                            Dim FldDicSub As DBDictionary = ObjectId.GetObject(OpenMode.ForRead)
                            ObjectId = FldDicSub.GetAt("TEXT")
                            Dim FldTopObj As Field = ObjectId.GetObject(OpenMode.ForRead)
                            Dim FldChilds As Field() = FldTopObj.GetChildren
                            For Each FldItem As Field In FldChilds
                                ' GetChildren returns the children opened for read, so each is
                                ' upgraded to write before Erase; Using disposes each handle after
                                ' its erase.
                                Using ThisElb As Field = FldItem
                                    ThisElb.UpgradeOpen() : ThisElb.Erase()
                                End Using
                            Next
                        End If

                        Dim TheFld As New Field(Fields) : TheFld.Evaluate()
                        ElbTxtEdt.SetField(TheFld)
                        Transact.AddNewlyCreatedDBObject(TheFld, True)
                        Transact.Commit()
                    End Using
                End If
            End If
        End If

        ' Stored even when a later prompt was cancelled, so the next run defaults to the mode
        ' chosen this time.
        GenRegistry.RegPutValue("ZalvaVio", ThisSub, "MthOpt", MthOpt.StringResult)

    End Sub
#End If

    ''' <summary>
    ''' Replaces fields with their current text in every selected object, in one transaction, with a
    ''' progress bar sized to the selection count.
    ''' </summary>
    Public Sub StripAll()

        SetCommandHelp(ActEdt, "")

        ' The one-element filter on DxfCode.Start makes dimensions, inserts, mtext, tables, text
        ' and multileaders the only selectable types, and the Select Case below relies on that.
        Dim ThisFilter(0) As TypedValue : ThisFilter.SetValue(New TypedValue(DxfCode.Start, "DIMENSION,INSERT,MTEXT,ACAD_TABLE,TEXT,MULTILEADER"), 0)
        Dim FilterList As New SelectionFilter(ThisFilter)

        Dim ObjectSSet As PromptSelectionResult = Application.DocumentManager.MdiActiveDocument.Editor.GetSelection(FilterList)
        If ObjectSSet.Status <> PromptStatus.OK Then Exit Sub
        Dim ObjectIDs As ObjectId() = ObjectSSet.Value.GetObjectIds

        Using Transact As Transaction = Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
            ProgressInit(ActEdt, "Evaluating: ", ObjectIDs.Length)

            For Each ObjectId As ObjectId In ObjectIDs
                ' Opened for write, skipping erased objects but forcing open on locked layers, so
                ' entities on locked layers are converted as well.
                Dim EdtObj As Entity = Transact.GetObject(ObjectId, OpenMode.ForWrite, False, True)
                ' Dispatch is on the .NET class name; the DXF name DIMENSION maps to several
                ' dimension classes, and all of them fall to Case Else.
                Select Case EdtObj.GetType.Name
                    Case "BlockReference", "MInsertBlock"
                        Dim ElbInsert As BlockReference = EdtObj
                        Dim AttCollect As AttributeCollection = ElbInsert.AttributeCollection
                        ' Only the insert's attribute references are converted; the block
                        ' definition is not touched.
                        For Each AttribId As ObjectId In AttCollect
                            Dim AttribRef As AttributeReference = AttribId.GetObject(OpenMode.ForWrite)
                            If AttribRef.HasFields Then
                                AttribRef.ConvertFieldToText()
                            End If
                        Next
                    Case "MLeader"
                        Dim ElbMLead As MLeader = EdtObj
                        ' The leader's MText is edited as a separate object and assigned back
                        ' below, so the converted text is stored in the multileader.
                        Dim ElbMText As MText = ElbMLead.MText
                        If ElbMText.HasFields = True Then
                            ElbMText.ConvertFieldToText()
                        End If
                        ElbMLead.MText = ElbMText
                    Case "MText"
                        Dim TxtEnt As MText = EdtObj
                        If TxtEnt.HasFields Then
                            TxtEnt.ConvertFieldToText()
                        End If
                    Case "DBText"
                        Dim TxtEnt As DBText = EdtObj
                        If TxtEnt.HasFields Then
                            TxtEnt.ConvertFieldToText()
                        End If
                    Case "Table"
                        Dim ElbTable As Table = EdtObj
                        ' Every cell is visited, but only text cells carrying a field id are
                        ' changed.
                        For IdxRow As Long = 0 To ElbTable.Rows.Count - 1
                            For IdxCol As Long = 0 To ElbTable.Columns.Count - 1
                                Dim ElbCell As Cell = ElbTable.Cells(IdxRow, IdxCol)
                                If ElbCell.CellType = TableCellType.TextCell Then
                                    If ElbCell.FieldId <> ObjectId.Null Then
                                        Dim FldObj As Field = ElbCell.FieldId.GetObject(OpenMode.ForWrite)
                                        ' DataFormat of the first content is saved before
                                        ' SetValue, because SetDefaultFormat resets it; restoring
                                        ' it afterwards keeps the cell's display format while the
                                        ' value becomes the field's current string.
                                        Dim FldContents As CellContent = ElbCell.Contents(0)
                                        Dim FldDatFrmt As String = FldContents.DataFormat
                                        FldContents.SetValue(FldObj.GetStringValue(), ParseOption.SetDefaultFormat)
                                        FldContents.DataFormat = FldDatFrmt
                                    End If
                                End If
                            Next
                        Next
                    Case Else
                        ' Dimensions are the only filtered type left for Case Else, so the cast is
                        ' expected to hold.
                        Dim EdtDim As Dimension = EdtObj
                        If EdtDim.HasFields Then
                            ' RemoveTextField drops the field from the dimension text; toggling
                            ' Visible off and on then makes the dimension redraw.
                            EdtDim.RemoveTextField()
                            EdtDim.Visible = False : EdtDim.Visible = True
                        End If
                End Select
                ' Advances the progress bar once per selected object, including objects that had
                ' no fields.
                ProgressBump(ActEdt)
            Next
            ProgressStop(ActEdt)
            ' Single commit after the progress display stops, so all conversions land together.
            Transact.Commit()
        End Using
    End Sub
#If False Then ' TableMtext, UpdateAll and FindLink below repeat 007/FldCmdUtils.vb, which is built

    ''' <summary>
    ''' Turns a window of table cells into standalone mtext. Cells whose text appears as mtext in
    ''' the table's internal block get new mtext linked to it by a field; the rest get a plain copy
    ''' of their text.
    ''' </summary>
    Public Sub TableMtext()

        SetCommandHelp(ActEdt, "")

        Dim Elb00Opt As New PromptEntityOptions(vbCrLf & "DS> Select Table Object:")
        Elb00Opt.SetRejectMessage(vbCrLf & "Select only Table objects !!!")
        Elb00Opt.AddAllowedClass(GetType(Table), True) : Elb00Opt.AllowNone = False
        Dim Elb00Res As PromptEntityResult = ActEdt.GetEntity(Elb00Opt)
        If Elb00Res.Status <> PromptStatus.OK Then Exit Sub

        Dim Elb01Opt As New PromptPointOptions(vbCrLf & "DS> First Corner:")
        Dim Elb01Res As PromptPointResult = ActEdt.GetPoint(Elb01Opt)
        If Elb01Res.Status <> PromptStatus.OK Then Exit Sub

        Dim Elb02Opt As New PromptCornerOptions(vbCrLf & "DS> Other Corner:", Elb01Res.Value)
        Dim Elb02Res As PromptPointResult = ActEdt.GetCorner(Elb02Opt)
        If Elb02Res.Status <> PromptStatus.OK Then Exit Sub

        ' Extents3d normalises the two corners, so LowerLeft and UpperRight give opposite corners
        ' whichever way the window was picked.
        Dim AreaExt As New Extents3d
        AreaExt.AddPoint(Elb01Res.Value) : AreaExt.AddPoint(Elb02Res.Value)
        Dim CelStrIds As New Dictionary(Of Point, String)
        Dim IdxCnU As Integer, IdxCnL As Integer, IdxRwU As Integer, IdxRwL As Integer

        Using Transact As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim ObjectId As ObjectId = Elb00Res.ObjectId
            Dim ElbTable As Table = ObjectId.GetObject(OpenMode.ForWrite)
            ' Hit-testing both corners gives the row and column under each; Min and Max then order
            ' the indices so the loops run ascending.
            Dim HitTestOne As TableHitTestInfo = ElbTable.HitTest(LowerLeft(AreaExt), Vector3d.ZAxis)
            Dim HitTestTwo As TableHitTestInfo = ElbTable.HitTest(UpperRight(AreaExt), Vector3d.ZAxis)
            IdxCnL = Math.Min(HitTestOne.Column, HitTestTwo.Column)
            IdxCnU = Math.Max(HitTestOne.Column, HitTestTwo.Column)
            IdxRwL = Math.Min(HitTestOne.Row, HitTestTwo.Row)
            IdxRwU = Math.Max(HitTestOne.Row, HitTestTwo.Row)
            For IdxRow As Integer = IdxRwL To IdxRwU
                For IdxCol As Integer = IdxCnL To IdxCnU
                    ' Temporary tag written into each cell in the range, for example row 2, column
                    ' 3 becomes <(2,3)>, so its mtext can be recognised in the regenerated table
                    ' block.
                    ElbTable.Cells(IdxRow, IdxCol).TextString = "<(" & IdxRow & "," & IdxCol & ")>"
                Next IdxCol
            Next IdxRow
            ' Rebuilds the table's block so that it contains mtext showing the tags just written.
            ElbTable.RecomputeTableBlock(True)
            Dim ElbBlock As ObjectId = ElbTable.BlockTableRecord
            Dim EdtBlock As BlockTableRecord = ElbBlock.GetObject(OpenMode.ForRead)
            For Each ElbBlock In EdtBlock
                If ElbBlock.ObjectClass.Name = "AcDbMText" Then
                    Dim EdtText As MText = ElbBlock.GetObject(OpenMode.ForRead)
                    ' Only tagged texts match; <(2,3)> strips to 2,3 and splits into the key
                    ' Point(2,3), which is mapped to that mtext's id string.
                    If EdtText.Text.StartsWith("<(") And EdtText.Text.EndsWith(")>") And EdtText.Text.Contains(",") Then
                        Dim StrVals As String = EdtText.Text.Replace("<(", "").Replace(")>", "")
                        Dim ElbArry As New List(Of String)(StrVals.Split(Convert.ToChar(",")))
                        CelStrIds.Add(New Point(ElbArry.Item(0), ElbArry.Item(1)), AsString(ElbBlock))
                    End If
                End If
            Next
            ' Abort discards the tags and the table edit, keeping only the collected id map for
            ' the second pass.
            Transact.Abort()
        End Using

        ' Counts of linked and plain mtext, echoed at the end.
        Dim CntLnk As Integer = 0, CntSpl As Integer = 0
        Using Transact As Transaction = ActDbs.TransactionManager.StartTransaction
            Dim ObjectId As ObjectId = Elb00Res.ObjectId
            Dim ElbTable As Table = ObjectId.GetObject(OpenMode.ForRead)
            For IdxRow As Integer = IdxRwL To IdxRwU
                For IdxCol As Integer = IdxCnL To IdxCnU
                    Using ElbMtext As New MText
                        ElbMtext.SetDatabaseDefaults()
                        ' Each new mtext copies the cell's alignment, attachment point, text
                        ' height and text style, so it sits where the cell text sits.
                        ElbMtext.Attachment = ElbTable.Cells(IdxRow, IdxCol).Alignment.Value
                        ElbMtext.Location = ElbTable.Cells(IdxRow, IdxCol).AttachmentPoint
                        ElbMtext.TextHeight = ElbTable.Cells(IdxRow, IdxCol).TextHeight.Value
                        ElbMtext.TextStyleId = ElbTable.Cells(IdxRow, IdxCol).TextStyleId.Value
                        ActSpc.AppendEntity(ElbMtext) : Transact.AddNewlyCreatedDBObject(ElbMtext, True)
                        Dim ThisKey As New Point(IdxRow, IdxCol)
                        ' Point keys compare by X and Y, so a cell is linked only when its (row,
                        ' column) was found among the tagged texts.
                        If CelStrIds.ContainsKey(ThisKey) Then
                            Dim ThisId As String = CelStrIds.Item(ThisKey)
                            Const FldCod00 As String = "%<"
                            Const FldCod01 As String = "\AcObjProp Object(%<\_ObjId "
                            Const FldCod02 As String = ">%).TextString>%"
                            ' The field references the TextString of the table-block mtext found
                            ' for this cell.
                            Dim FldCod As String = FldCod00 & FldCod01 & ThisId & FldCod02
                            Dim ElbFld As New Field(FldCod) : ElbFld.Evaluate()
                            ElbMtext.SetField(ElbFld) : Transact.AddNewlyCreatedDBObject(ElbFld, True)
                            SupExtEntity.Update(ElbMtext)
                            CntLnk += 1
                        Else
                            ' Cells without a matching tag get their current text copied, with no
                            ' link.
                            SetContents(ElbMtext, ElbTable.Cells(IdxRow, IdxCol).TextString)
                            CntSpl += 1
                        End If
                    End Using
                Next
            Next
            Transact.Commit()
        End Using

        EchoString(ActEdt, "DS> (" & CntLnk & ") Linked Fields, (" & CntSpl & ") Simple Mtext Created", True)

    End Sub

    ''' <summary>
    ''' Re-evaluates fields in every entity of every layout. Attributes of block references are
    ''' handed to SupExtAttributeRef.FieldUpdate; the other entities are evaluated here and counted.
    ''' </summary>
    Public Sub UpdateAll()

        SetCommandHelp(ActEdt, "")

        Dim CntUpd As Integer = 0
        Dim ThisDbs As Database = Application.DocumentManager.MdiActiveDocument.Database

        Using Transact As Transaction = ThisDbs.TransactionManager.StartTransaction

            Dim ObjectId As ObjectId = ThisDbs.BlockTableId
            Dim EdtBlkTbl As BlockTable = ObjectId.GetObject(OpenMode.ForRead)
            For Each BlkTblRcdId As ObjectId In EdtBlkTbl
                Dim EdtBlkTblRcd As BlockTableRecord = BlkTblRcdId.GetObject(OpenMode.ForWrite)
                ' IsLayout limits the walk to model space and paper-space layouts, so entities
                ' inside block definitions are not visited.
                If EdtBlkTblRcd.IsLayout Then
                    For Each EntityId As ObjectId In EdtBlkTblRcd
                        Dim EdtEnty As Entity = EntityId.GetObject(OpenMode.ForWrite, False, True)
                        ' Block references add nothing to the count; only their attributes are
                        ' passed on, together with the owning reference's id.
                        If TypeOf EdtEnty Is BlockReference Then
                            Dim EdtBref As BlockReference = EdtEnty
                            For Each AttribId As ObjectId In EdtBref.AttributeCollection
                                Dim EdtAref As AttributeReference = AttribId.GetObject(OpenMode.ForRead)
                                SupExtAttributeRef.FieldUpdate(EdtAref, EdtBref.ObjectId)
                            Next
                        ElseIf EdtEnty.HasFields Then
                            Dim EvalOk As Boolean = False
                            ObjectId = EdtEnty.ExtensionDictionary
                            Dim ExtDbBas As DBDictionary = ObjectId.GetObject(OpenMode.ForRead)
                            ObjectId = ExtDbBas.GetAt("ACAD_FIELD")
                            Dim ExtDbSub As DBDictionary = ObjectId.GetObject(OpenMode.ForRead)
                            ObjectId = ExtDbSub.GetAt("TEXT")
                            Dim FldTopObj As Field = ObjectId.GetObject(OpenMode.ForWrite)
                            ' The entity is hidden during evaluation and shown again afterwards,
                            ' so it redraws with any new value.
                            EdtEnty.Visible = False
                            For Each ThisFld As Field In FldTopObj.GetChildren
                                Using FldChild As Field = ThisFld
                                    ' A child with no value has its code and string value read and
                                    ' sets EvalOk; the top-level Evaluate runs only when no child
                                    ' was in that state.
                                    If FldChild.Value Is Nothing Then
                                        FldChild.GetFieldCode() : FldChild.GetStringValue()
                                        EvalOk = True
                                    End If
                                End Using
                            Next
                            If Not EvalOk Then
                                FldTopObj.Evaluate()
                            End If
                            EdtEnty.Visible = True
                            ' Counted whether or not any value actually changed.
                            CntUpd += 1
                        End If
                    Next
                End If
            Next
            Transact.Commit()
        End Using
        EchoString(ActEdt, "DS> Updated (" + CntUpd.ToString + ") Objects.", True)
    End Sub

    ''' <summary>
    ''' Shows which objects a selected annotation's field points at. It parses object ids out of the
    ''' field code, zooms to the combined extents and draws temporary boxes around each object, with
    ''' lines from the annotation to every linked object.
    ''' </summary>
    Public Sub FindLink()

        SetCommandHelp(ActEdt, "")

        Dim AnnDraExt As New Extents3d()

        Dim GeoExtLst As New List(Of Extents3d)
        Dim AnyField As Boolean = False

        ' Start and end markers of one object reference inside a field code; the text between them
        ' is the numeric id.
        Dim FldCodFld As String = "%<\_ObjId "
        Const FldCodRes As String = ">%"

        Dim Elb00Opt As New PromptNestedEntityOptions(vbCrLf & "Select Annotation Object:")
        Dim Elb00Res As PromptNestedEntityResult = ActEdt.GetNestedEntity(Elb00Opt)

        If Elb00Res.Status = PromptStatus.OK Then
            Using Transact As Transaction = Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction()
                Dim AnnObjEdt As Entity = Transact.GetObject(Elb00Res.ObjectId, OpenMode.ForRead, False, True)
                If AnnObjEdt.HasFields Then
                    ' The annotation's own extents are added first, so entry 0 of GeoExtLst is
                    ' always the source annotation.
                    AnnDraExt = AnnObjEdt.GeometricExtents : GeoExtLst.Add(AnnObjEdt.GeometricExtents)
                    Dim ExtDicEnt As ObjectId = AnnObjEdt.ExtensionDictionary
                    Dim ExtDicBas As DBDictionary = Transact.GetObject(ExtDicEnt, OpenMode.ForRead)
                    Dim ExtDicSub As DBDictionary = Transact.GetObject(ExtDicBas.GetAt("ACAD_FIELD"), OpenMode.ForRead)
                    Dim InpFldTxt As String = CType(Transact.GetObject(ExtDicSub.GetAt("TEXT"), OpenMode.ForWrite), Field).GetFieldCode

                    If InpFldTxt.Contains(FldCodFld) Then
                        Dim InxBeg As Integer = 0 : Dim InxEnd As Integer
                        ' Scans every occurrence. In ...%<\_ObjId 123>%... the text after the
                        ' marker, up to the next >%, is 123; InxBeg then moves past the marker to
                        ' find the next reference.
                        While True
                            InxBeg = InpFldTxt.IndexOf(FldCodFld, InxBeg)
                            If InxBeg <= -1 Then Exit While
                            InxEnd = InpFldTxt.IndexOf(FldCodRes, InxBeg)
                            Dim FldTxt As String = InpFldTxt.Substring(InxBeg + FldCodFld.Length, InxEnd - InxBeg - FldCodFld.Length)
                            ' The parsed number goes through Int64 and IntPtr to become an
                            ' ObjectId, which is opened for read so its extents join both the
                            ' total box and the list.
                            Dim LinkObjId As ObjectId = ObjectId.Null : LinkObjId = New ObjectId(CType(Convert.ToInt64(FldTxt), IntPtr))
                            Dim LinkObjEdt As Entity = Transact.GetObject(LinkObjId, OpenMode.ForRead, False, True)
                            AnnDraExt.AddExtents(LinkObjEdt.GeometricExtents) : GeoExtLst.Add(LinkObjEdt.GeometricExtents)
                            InxBeg += FldCodFld.Length
                        End While
                        ' Set only when the code holds at least one reference, so an annotation
                        ' whose fields name no object gets the no-fields message.
                        AnyField = True
                    End If
                End If
            End Using
        End If

        If AnyField Then
            ' Zooms to the union of all collected extents, passing 0.05 to ZoomWindow.
            ZoomWindow(ActEdt, AnnDraExt.MinPoint, AnnDraExt.MaxPoint, 0.05F)
            Dim CntInc As Integer = 0
            For Each Extent As Extents3d In GeoExtLst
                Dim ExtLowLft As New Point3d(Extent.MinPoint.X, Extent.MinPoint.Y, 0)
                Dim ExtUppLft As New Point3d(Extent.MinPoint.X, Extent.MaxPoint.Y, 0)
                Dim ExtUppRgt As New Point3d(Extent.MaxPoint.X, Extent.MaxPoint.Y, 0)
                Dim ExtLowRgt As New Point3d(Extent.MaxPoint.X, Extent.MinPoint.Y, 0)
                ' DrawVector draws temporary colour-1 highlight lines that are not added to the
                ' drawing; each extent becomes a rectangle in the Z = 0 plane.
                ActEdt.DrawVector(ExtLowLft, ExtUppLft, 1, True)
                ActEdt.DrawVector(ExtUppLft, ExtUppRgt, 1, True)
                ActEdt.DrawVector(ExtUppRgt, ExtLowRgt, 1, True)
                ActEdt.DrawVector(ExtLowRgt, ExtLowLft, 1, True)
                ' Connector lines run from the centre of the annotation's box (the first entry) to
                ' the centre of each linked object's box.
                If CntInc > 0 Then
                    ActEdt.DrawVector(SupExtExtents3d.Center(GeoExtLst.Item(0)), SupExtExtents3d.Center(Extent), 1, True)
                End If
                CntInc += 1
            Next
            ' The count leaves out the annotation itself, so it equals the number of references
            ' found, repeats of the same id included.
            ActEdt.WriteMessage(vbLf & "DS> Displaying (" & CStr(GeoExtLst.Count - 1) & ") Field Linked Objects.")
        Else
            ActEdt.WriteMessage(vbLf & "DS> Selected Object Has No Fields !!!")
        End If

    End Sub

#End If
End Module
