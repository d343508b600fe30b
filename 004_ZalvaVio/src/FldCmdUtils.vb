' Defines AutoCAD commands that build, trace, strip and refresh field links between text
' annotations. Combine turns picked objects into one field code: an arithmetic AcExpr over their
' TextString values, or a plain joined string. It places that code in new MText or swaps it into
' an existing annotation. FindLink reads the _ObjId tokens back out of such a code and highlights
' every linked object. StripAll freezes fields into static text, TableMtext copies table cells
' into field-linked MText, and UpdateAll re-evaluates fields in every layout. The commands share
' no fields; Combine keeps its last choices as registry values under "ZalvaVio".
Imports zalvaVio.SupExtEditor
Imports System
Imports System.Reflection
Imports System.Object
Imports System.Text
Imports System.Resources

Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports Microsoft.Win32
Imports DotNetSupp

Imports Autodesk.AutoCAD.Windows
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports System.Drawing

''' <summary>
''' Each public Sub is a separate command registered through CommandMethod, and each opens its own
''' transactions, so the commands can be run in any order.
''' </summary>
Public Module FldCmdUtils

    ''' <summary>
    ''' Add, Subtract, Multiply and Divide each take exactly two nested picks, and Total and Join
    ''' take a filtered selection set. If any prompt on the chosen path is cancelled, expr stays
    ''' empty and nothing is placed.
    ''' </summary>
    <CommandMethod("adsFldCombine", CommandFlags.Redraw)>
    Public Sub Combine()

        SetCommandHelp(ActEdt(), "")

        ' One registry key name holds both remembered values: MthOpt for the operation and MidOpt
        ' for the Join separator.
        Dim regAddIn As String = "AnnFldCom"

        Dim promptOpt As New PromptKeywordOptions("DS> Combine Option:")
        With promptOpt
            .Keywords.Add("Add")
            .Keywords.Add("Subtract")
            .Keywords.Add("Multiply")
            .Keywords.Add("Divide")
            .Keywords.Add("Total")
            .Keywords.Add("Join")
            ' The default is the last operation saved at the end of the command, or "Add" when
            ' nothing has been stored yet.
            .Keywords.Default = RegGetValue("ZalvaVio", regAddIn, "MthOpt", "Add")
        End With
        Dim promptRes As PromptResult = ActEdt.GetKeywords(promptOpt)

        If promptRes.Status = PromptStatus.OK Then

            Dim expr As String = ""
            ' Each operand is wrapped as an AcObjProp reading the object's TextString. With picks
            ' A and B, Add yields %<\AcExpr %<\AcObjProp Object(%<\_ObjId
            ' A>%).TextString>%+%<\AcObjProp Object(%<\_ObjId B>%).TextString>% \f …>%, where A
            ' and B come from AsString.
            Dim objCom As String = "%<\AcObjProp Object(%<\_ObjId "
            Dim strEnd As String = ">%).TextString>%"
            Select Case promptRes.StringResult
                Case "Add"

                    ' GetNestedEntity lets the user pick text inside a block reference, so the
                    ' linked ObjectId can be a nested entity rather than the reference itself.
                    Dim ns1 As New PromptNestedEntityOptions("" & vbCrLf & "DS> Numeric Annotation:")
                    Dim nr1 As PromptNestedEntityResult = ActEdt.GetNestedEntity(ns1)
                    If nr1.Status = PromptStatus.OK Then
                        Dim ns2 As New PromptNestedEntityOptions("" & vbCrLf & "DS> Add Annotation:")
                        Dim nr2 As PromptNestedEntityResult = ActEdt.GetNestedEntity(ns2)
                        If nr2.Status = PromptStatus.OK Then
                            expr = "%<\AcExpr "
                            expr += objCom & AsString(nr1.ObjectId) & strEnd
                            expr += "+"
                            expr += objCom & AsString(nr2.ObjectId) & strEnd
                            ' The \f switch formats the arithmetic result, and each of the four
                            ' two-operand cases appends the same format.
                            expr += " \f " + InQuotes("%lu6")
                            expr += ">%"
                        End If
                    End If

                Case "Subtract"

                    Dim ns1 As New PromptNestedEntityOptions("" & vbCrLf & "DS> Numeric Annotation:")
                    Dim nr1 As PromptNestedEntityResult = ActEdt.GetNestedEntity(ns1)
                    If nr1.Status = PromptStatus.OK Then
                        Dim ns2 As New PromptNestedEntityOptions("" & vbCrLf & "DS> Subtract Annotation:")
                        Dim nr2 As PromptNestedEntityResult = ActEdt.GetNestedEntity(ns2)
                        If nr2.Status = PromptStatus.OK Then
                            expr = "%<\AcExpr "
                            expr += objCom & AsString(nr1.ObjectId) & strEnd
                            expr += "-"
                            expr += objCom & AsString(nr2.ObjectId) & strEnd
                            expr += " \f " + InQuotes("%lu6")
                            expr += ">%"
                        End If
                    End If

                Case "Multiply"

                    Dim ns1 As New PromptNestedEntityOptions("" & vbCrLf & "DS> Numeric Annotation:")
                    Dim nr1 As PromptNestedEntityResult = ActEdt.GetNestedEntity(ns1)
                    If nr1.Status = PromptStatus.OK Then
                        Dim ns2 As New PromptNestedEntityOptions("" & vbCrLf & "DS> Multiply By Annotation:")
                        Dim nr2 As PromptNestedEntityResult = ActEdt.GetNestedEntity(ns2)
                        If nr2.Status = PromptStatus.OK Then
                            expr = "%<\AcExpr "
                            expr += objCom & AsString(nr1.ObjectId) & strEnd
                            expr += "*"
                            expr += objCom & AsString(nr2.ObjectId) & strEnd
                            expr += " \f " + InQuotes("%lu6")
                            expr += ">%"
                        End If
                    End If

                Case "Divide"

                    Dim ns1 As New PromptNestedEntityOptions("" & vbCrLf & "DS> Numeric Annotation:")
                    Dim nr1 As PromptNestedEntityResult = ActEdt.GetNestedEntity(ns1)
                    If nr1.Status = PromptStatus.OK Then
                        Dim ns2 As New PromptNestedEntityOptions("" & vbCrLf & "DS> Divide By Annotation:")
                        Dim nr2 As PromptNestedEntityResult = ActEdt.GetNestedEntity(ns2)
                        If nr2.Status = PromptStatus.OK Then
                            expr = "%<\AcExpr "
                            expr += objCom & AsString(nr1.ObjectId) & strEnd
                            expr += "/"
                            expr += objCom & AsString(nr2.ObjectId) & strEnd
                            expr += " \f " + InQuotes("%lu6")
                            expr += ">%"
                        End If
                    End If

                ' Operands are joined by "+" with none after the last one. Three ids give A+B+C,
                ' and a single id gives an AcExpr holding one operand.
                Case "Total"

                    Dim tvs As New List(Of TypedValue)
                    ' The DXF start-name filter limits the selection to MTEXT, MULTILEADER and
                    ' TEXT, so every id refers to an object with a TextString.
                    tvs.Add(New TypedValue(DxfCode.Start, "MTEXT,MULTILEADER,TEXT"))
                    ActEdt.WriteMessage(vbLf & "DS> Select Annotation Objects ...")
                    Dim selFilt As New SelectionFilter(tvs.ToArray)
                    Dim selRes As PromptSelectionResult = ActEdt.GetSelection(selFilt)
                    If selRes.Status = PromptStatus.OK Then
                        Dim ids As New List(Of ObjectId)(selRes.Value.GetObjectIds)
                        expr = "%<\AcExpr "
                        For ix As Integer = 0 To ids.Count - 1
                            expr += objCom & AsString(ids(ix)) & strEnd
                            expr &= IIf(ix < ids.Count - 1, "+", "")
                        Next
                        expr += " \f " + InQuotes("%lu6")
                        expr += ">%"
                    End If

                ' Join builds no AcExpr and no \f format, so the result is a plain concatenation
                ' of the linked TextString values with the separator between them.
                Case "Join"

                    Dim tvs As New List(Of TypedValue)
                    tvs.Add(New TypedValue(DxfCode.Start, "MTEXT,MULTILEADER,TEXT"))
                    ActEdt.WriteMessage(vbLf & "DS> Select Annotation Objects ...")
                    Dim selFilt As New SelectionFilter(tvs.ToArray)
                    Dim selRes As PromptSelectionResult = ActEdt.GetSelection(selFilt)
                    If selRes.Status = PromptStatus.OK Then

                        Dim ids As New List(Of ObjectId)(selRes.Value.GetObjectIds)

                        Dim pso As New PromptStringOptions("" & vbCrLf & "DS> Separator String:")
                        With pso
                            ' AllowSpaces lets a space, the stored default, be typed as the
                            ' separator instead of ending the prompt.
                            .AllowSpaces = True
                            .DefaultValue = RegGetValue("ZalvaVio", regAddIn, "MidOpt", " ")
                        End With
                        Dim psr As PromptResult = ActEdt.GetString(pso)
                        If psr.Status = PromptStatus.OK Then
                            Dim sep = psr.StringResult
                            For ix As Integer = 0 To ids.Count - 1
                                expr += objCom & AsString(ids(ix)) & strEnd
                                expr &= IIf(ix < ids.Count - 1, sep, "")
                            Next
                            ' The separator is saved only after the prompt succeeds, so a
                            ' cancelled prompt keeps the earlier default.
                            RegPutValue("ZalvaVio", regAddIn, "MidOpt", sep)
                        End If

                    End If

            End Select

            ' Placement offers two routes: a point creates new MText, and the "Existing" keyword
            ' replaces the field on an annotation the user picks.
            If IsValid(expr) Then

                Dim ptso As New PromptPointOptions("" & vbCrLf & "DS> Upper Left Corner of Mtext:")
                ptso.Keywords.Add("Existing")
                Dim ptsr As PromptPointResult = ActEdt.GetPoint(ptso)
                If ptsr.Status = PromptStatus.OK Then

                    ' ORTHOMODE is saved and forced on so the second point is constrained
                    ' orthogonally. It is restored after the second prompt whether that prompt
                    ' succeeds or not.
                    Dim orthMode As Short = CType(Application.GetSystemVariable("ORTHOMODE"), Short)
                    Application.SetSystemVariable("ORTHOMODE", CType(1, Short))

                    Dim ptso1 As New PromptPointOptions("" & vbCrLf & "DS> Second Point for Rotation & Width:")
                    ptso1.UseBasePoint = True
                    ptso1.BasePoint = ptsr.Value
                    Dim ptsr1 As PromptPointResult = ActEdt.GetPoint(ptso1)
                    If ptsr1.Status = PromptStatus.OK Then

                        Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
                            Dim btr As BlockTableRecord = ActDbs.CurrentSpaceId.GetObject(OpenMode.ForWrite)

                            Dim mtext As New MText
                            With mtext
                                .SetDatabaseDefaults()
                                .Location = ptsr.Value
                                ' Rotation and width both come from the same two points, so the
                                ' second point sets the text direction and the box width together.
                                ' A corner at (0,0) and a second point at (50,0) give width 50.
                                .Rotation = AngleMath(ptsr.Value, ptsr1.Value)
                                .Width = Distance(ptsr.Value, ptsr1.Value)
                                ' The MText is appended to the current space and registered with
                                ' the transaction before SetField, so it is already in the
                                ' database when the field is attached.
                                btr.AppendEntity(mtext)
                                tr.AddNewlyCreatedDBObject(mtext, True)

                                ' The field is evaluated before it is attached so the new text
                                ' shows a value at once; the field then joins the transaction as a
                                ' new object.
                                Dim fld As New Field(expr)
                                fld.Evaluate()
                                .SetField(fld)
                                tr.AddNewlyCreatedDBObject(fld, True)

                            End With
                            tr.Commit()
                        End Using

                    End If

                    Application.SetSystemVariable("ORTHOMODE", orthMode)

                ElseIf ptsr.Status = PromptStatus.Keyword Then

                    Dim pneo As New PromptNestedEntityOptions("" & vbCrLf & "DS> Existing Annotation:")
                    Dim pner As PromptNestedEntityResult = ActEdt.GetNestedEntity(pneo)
                    If pner.Status = PromptStatus.OK Then

                        Using tr As Transaction = ActDbs.TransactionManager.StartTransaction

                            ' The annotation is opened for write because its field is replaced
                            ' below.
                            Dim ent As Entity = pner.ObjectId.GetObject(OpenMode.ForWrite)
                            If ent.HasFields Then
                                ' An existing field is reached through extension dictionary →
                                ' "ACAD_FIELD" → "TEXT". Only the children of that TEXT field are
                                ' erased here.
                                Dim excDict As DBDictionary = ent.ExtensionDictionary.GetObject(OpenMode.ForRead)
                                Dim fldDict As DBDictionary = excDict.GetAt("ACAD_FIELD").GetObject(OpenMode.ForRead)
                                Dim fld As Field = fldDict.GetAt("TEXT").GetObject(OpenMode.ForRead)
                                Dim flds As Field() = fld.GetChildren
                                For i As Integer = 0 To flds.Length - 1
                                    ' Each child is opened for read, upgraded to write and erased;
                                    ' Using disposes each wrapper as the loop moves on.
                                    Using fldChild As Field = flds(i)
                                        fldChild.UpgradeOpen()
                                        fldChild.Erase()
                                    End Using
                                Next
                            End If

                            ' A new field is set whether or not the entity had fields before, so
                            ' an annotation without fields simply gains one.
                            Dim fld1 As New Field(expr)
                            fld1.Evaluate()
                            ent.SetField(fld1)
                            tr.AddNewlyCreatedDBObject(fld1, True)

                            tr.Commit()
                        End Using

                    End If

                End If

            End If

            ' The operation is stored whenever the keyword prompt succeeded, even if a later
            ' prompt was cancelled.
            RegPutValue("ZalvaVio", regAddIn, "MthOpt", promptRes.StringResult)

        End If

    End Sub

    ''' <summary>
    ''' Collects the picked annotation and every object its TEXT field names through _ObjId. It
    ''' zooms to all of them and marks each with temporary rectangles and connecting lines.
    ''' </summary>
    <CommandMethod("adsFldFindLink")>
    Public Sub FindLink()

        SetCommandHelp(ActEdt(), "")

        ' Matching only the _ObjId token finds ids in the AcObjProp wrappers built by Combine and
        ' in any other field code that uses the token.
        Dim objCom As String = "%<\_ObjId "
        Dim strEnd As String = ">%"
        ' extObjs grows into the union of all extents for the zoom; objExts keeps each box
        ' separately, with the picked annotation first.
        Dim extObjs As New Extents3d
        Dim objExts As New List(Of Extents3d)

        Dim nmo1 As New PromptNestedEntityOptions("" & vbCrLf & "Select Annotation Object:")
        Dim nmr1 As PromptNestedEntityResult = ActEdt.GetNestedEntity(nmo1)
        Dim bFind As Boolean = False
        If nmr1.Status = PromptStatus.OK Then
            Dim db As Database = Application.DocumentManager.MdiActiveDocument.Database
            Using tr As Transaction = db.TransactionManager.StartTransaction
                ' The open flags allow an erased object and force opening on a locked layer, so
                ' the pick still resolves in those cases.
                Dim ent As Entity = tr.GetObject(nmr1.ObjectId, OpenMode.ForRead, False, True)
                If ent.HasFields Then
                    extObjs = ent.GeometricExtents
                    objExts.Add(ent.GeometricExtents)
                    Dim excDict As DBDictionary = tr.GetObject(ent.ExtensionDictionary, OpenMode.ForRead)
                    Dim fldDict As DBDictionary = tr.GetObject(excDict.GetAt("ACAD_FIELD"), OpenMode.ForRead)
                    Dim fld As Field = tr.GetObject(fldDict.GetAt("TEXT"), OpenMode.ForWrite)
                    Dim fldCode As String = fld.GetFieldCode
                    If fldCode.Contains(objCom) Then
                        ' Each pass finds the next token from anchor and the next ">%" after it;
                        ' the text between them is the id number. For "%<\_ObjId 123>%" at anchor
                        ' 0, the ten-character token ends at 10 and ">%" sits at 13, so
                        ' Substring(10, 3) gives "123".
                        Dim anchor As Integer = 0
                        Do
                            anchor = fldCode.IndexOf(objCom, anchor)
                            If anchor > -1 Then

                                Dim anchor1 As Integer = fldCode.IndexOf(strEnd, anchor)
                                Dim objHandleString As String = _
                                    fldCode.Substring(anchor + objCom.Length, anchor1 - anchor - objCom.Length)
                                Dim objId As ObjectId = ObjectId.Null
                                ' The number is read as Int32 or Int64 to match the IntPtr size
                                ' that BitDepth reports for the running editor.
                                If BitDepth(ActEdt) = 32 Then
                                    Dim intPtr As New IntPtr(CInt32(objHandleString))
                                    objId = New ObjectId(intPtr)
                                Else
                                    Dim intPtr As New IntPtr(CInt64(objHandleString))
                                    objId = New ObjectId(intPtr)
                                End If
                                Dim objEnt As Entity = tr.GetObject(objId, OpenMode.ForRead, False, True)
                                extObjs.AddExtents(objEnt.GeometricExtents)
                                objExts.Add(objEnt.GeometricExtents)
                                ' Moving anchor past the token stops IndexOf from finding the same
                                ' match again; the loop ends when IndexOf returns -1.
                                anchor += objCom.Length
                            End If
                        Loop While anchor > -1
                        ' bFind is set only when the code holds at least one _ObjId. An annotation
                        ' whose fields link no objects therefore gets the "has no fields" message.
                        bFind = True
                    End If
                End If
            End Using
        End If

        If bFind Then
            ZoomWindow(ActEdt, extObjs.MinPoint, extObjs.MaxPoint, 0.05)
            Dim k As Integer = 0
            ' Each box is drawn with four highlighted temporary vectors. For every entry after the
            ' first, a line also joins the picked annotation's centre to that object's centre.
            For Each extObj As Extents3d In objExts
                Dim lowerLeft As New Point3d(extObj.MinPoint.X, extObj.MinPoint.Y, 0)
                Dim upperLeft As New Point3d(extObj.MinPoint.X, extObj.MaxPoint.Y, 0)
                Dim upperRight As New Point3d(extObj.MaxPoint.X, extObj.MaxPoint.Y, 0)
                Dim lowerRight As New Point3d(extObj.MaxPoint.X, extObj.MinPoint.Y, 0)
                ActEdt.DrawVector(lowerLeft, upperLeft, 1, True)
                ActEdt.DrawVector(upperLeft, upperRight, 1, True)
                ActEdt.DrawVector(upperRight, lowerRight, 1, True)
                ActEdt.DrawVector(lowerRight, lowerLeft, 1, True)
                If k > 0 Then
                    ActEdt.DrawVector(Center(objExts(0)), Center(extObj), 1, True)
                End If
                k += 1
            Next
            ' The count subtracts one because the first extents belong to the picked annotation,
            ' not to a linked object.
            ActEdt.WriteMessage(vbLf & "DS> Displaying (" & CStr(objExts.Count - 1) & ") Field Linked Objects.")
        Else
            ActEdt.WriteMessage(vbLf & "DS> Selected Object Has No Fields !!!")
        End If

    End Sub

    ''' <summary>
    ''' Converts fields to static text on a filtered selection, all in one transaction committed
    ''' after the last entity. The progress helpers are started before the loop and stopped before
    ''' the commit.
    ''' </summary>
    <CommandMethod("adsFldStripAll")>
    Public Sub StripAll()

        SetCommandHelp(ActEdt(), "")

        Dim typValA(0) As TypedValue
        Dim typStr As String = "DIMENSION,INSERT,MTEXT,ACAD_TABLE,TEXT,MULTILEADER"
        typValA.SetValue(New TypedValue(DxfCode.Start, typStr), 0)
        Dim selFilt As New SelectionFilter(typValA)
        Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor
        Dim selRes As PromptSelectionResult = ed.GetSelection(selFilt)
        If selRes.Status = PromptStatus.OK Then
            Dim ids() As ObjectId = selRes.Value.GetObjectIds
            Dim mdiDoc As Database = Application.DocumentManager.MdiActiveDocument.Database
            Using tr As Transaction = mdiDoc.TransactionManager.StartTransaction
                ProgressInit(ActEdt, "Evaluating: ", ids.Length)
                For Each clId As ObjectId In ids
                    Dim ent As Entity = tr.GetObject(clId, OpenMode.ForWrite, False, True)
                    ' Dispatch is on the runtime .NET class name. The filter admits only six DXF
                    ' types, so the Case Else branch receives the dimension classes that DIMENSION
                    ' selects.
                    Select Case ent.GetType.Name
                        ' MInsertBlock derives from BlockReference, so both names can share the
                        ' cast and the walk over attributes.
                        Case "BlockReference", "MInsertBlock" '     ********************** INSERT **********************
                            Dim blkRef As BlockReference = ent
                            Dim attCol As AttributeCollection = blkRef.AttributeCollection
                            For Each objId As ObjectId In attCol
                                Dim attRef As AttributeReference = objId.GetObject(OpenMode.ForWrite)
                                If attRef.HasFields Then
                                    attRef.ConvertFieldToText()
                                End If
                            Next
                        Case "MLeader" '            ********************* MLEADER **********************
                            Dim mleader As MLeader = ent
                            Dim mtxt As MText = mleader.MText
                            If mtxt.HasFields Then
                                mtxt.ConvertFieldToText()
                            End If
                            ' The converted text is assigned back through the MText property so
                            ' the leader takes the change.
                            mleader.MText = mtxt
                        Case "MText" '              ********************** MTEXT ***********************
                            Dim mtxt As MText = ent
                            If mtxt.HasFields Then
                                mtxt.ConvertFieldToText()
                            End If
                        Case "DBText"
                            Dim txt As DBText = ent
                            If txt.HasFields Then
                                txt.ConvertFieldToText()
                            End If
                        Case "Table" '              ********************** TABLE ***********************
                            Dim tbl As Table = ent
                            ' Table cells hold fields by FieldId rather than by the HasFields
                            ' path. Each text cell with a field has its current string value
                            ' written into its first content, which replaces the field.
                            For i As Long = 0 To tbl.Rows.Count - 1
                                For j As Long = 0 To tbl.Columns.Count - 1
                                    Dim cell As Cell = tbl.Cells(CInt(i), CInt(j))
                                    If cell.CellType = TableCellType.TextCell Then
                                        If cell.FieldId <> ObjectId.Null Then
                                            Dim fld As Field = cell.FieldId.GetObject(OpenMode.ForWrite)
                                            Dim content As CellContent = cell.Contents(0)
                                            ' SetDefaultFormat resets the content's data format,
                                            ' so the format is captured first and restored after
                                            ' SetValue.
                                            Dim strFormat As String = content.DataFormat
                                            content.SetValue(fld.GetStringValue, ParseOption.SetDefaultFormat)
                                            content.DataFormat = strFormat
                                        End If
                                    End If
                                Next
                            Next
                        Case Else
                            Dim dimension As Dimension = ent
                            If dimension.HasFields Then
                                ' Toggling Visible off and back on leaves the final visibility as
                                ' set, after the text field has been removed.
                                dimension.RemoveTextField()
                                dimension.Visible = False
                                dimension.Visible = True
                            End If
                    End Select
                    ProgressBump(ActEdt)
                Next
                ProgressStop(ActEdt)
                tr.Commit()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Copies a window of table cells into standalone MText. The first transaction tags each cell
    ''' with a "&lt;(row,col)&gt;" marker, rebuilds the table block, and maps each marker back to
    ''' the id of the block's generated MText. It then aborts, leaving the table unchanged. The
    ''' second transaction creates one MText per cell: a field to the mapped id's TextString when a
    ''' marker was found, or a plain copy of the cell text otherwise.
    ''' </summary>
    <CommandMethod("adsTableMtext")>
    Public Sub TableMtext()

        SetCommandHelp(ActEdt(), "")

        Dim peo1 As New PromptEntityOptions("" & vbCrLf & "DS> Select Table Object:")
        peo1.SetRejectMessage(vbCrLf & "Select only Table objects !!!")
        peo1.AddAllowedClass(GetType(Table), True)
        peo1.AllowNone = False
        Dim per1 As PromptEntityResult = ActEdt.GetEntity(peo1)

        If per1.Status = PromptStatus.OK Then

            Dim ppo1 As New PromptPointOptions("" & vbCrLf & "DS> First Corner:")
            Dim ppr1 As PromptPointResult = ActEdt.GetPoint(ppo1)

            If ppr1.Status = PromptStatus.OK Then
                Dim pco1 As New PromptCornerOptions("" & vbCrLf & "DS> Other Corner:", ppr1.Value)
                Dim pcr1 As PromptPointResult = ActEdt.GetCorner(pco1)

                If pcr1.Status = PromptStatus.OK Then

                    Dim ex3d1 As New Extents3d
                    ex3d1.AddPoint(ppr1.Value)
                    ex3d1.AddPoint(pcr1.Value)

                    Dim dic1 As New Dictionary(Of Point, String)

                    Dim col1 As Integer
                    Dim col2 As Integer
                    Dim row1 As Integer
                    Dim row2 As Integer

                    '*** Evaluate Existing Table Mtext
                    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction

                        Dim tbl As Table = per1.ObjectId.GetObject(OpenMode.ForWrite)
                        ' The window's two corners are hit-tested separately and Min/Max order the
                        ' results. Hits at row 4, column 1 and row 2, column 3 give rows 2–4 and
                        ' columns 1–3, which is nine cells.
                        Dim tht1 As TableHitTestInfo = tbl.HitTest(LowerLeft(ex3d1), Vector3d.ZAxis)
                        Dim tht2 As TableHitTestInfo = tbl.HitTest(UpperRight(ex3d1), Vector3d.ZAxis)

                        col1 = Math.Min(tht1.Column, tht2.Column)
                        col2 = Math.Max(tht1.Column, tht2.Column)
                        row1 = Math.Min(tht1.Row, tht2.Row)
                        row2 = Math.Max(tht1.Row, tht2.Row)

                        For i As Integer = row1 To row2
                            For j As Integer = col1 To col2
                                Dim c As Cell = tbl.Cells(i, j)
                                ' The marker carries its own row and column, so cell (2,3) becomes
                                ' "<(2,3)>" and its generated MText can be traced back to that
                                ' cell.
                                c.TextString = "<(" & CStr(i) & "," & CStr(j) & ")>"
                            Next
                        Next

                        ' The table block is rebuilt so its MText entities carry the marker text
                        ' before the block is scanned.
                        tbl.RecomputeTableBlock(True)
                        Dim objBtrId As ObjectId = tbl.BlockTableRecord
                        Dim objBtr As BlockTableRecord = objBtrId.GetObject(OpenMode.ForRead)
                        For Each objId As ObjectId In objBtr
                            ' Checking the class name through ObjectClass avoids opening entities
                            ' that are not MText.
                            If objId.ObjectClass.Name = "AcDbMText" Then
                                Dim mtxt1 As MText = objId.GetObject(OpenMode.ForRead)
                                If mtxt1.Text.StartsWith("<(") And _
                                    mtxt1.Text.EndsWith(")>") And _
                                    mtxt1.Text.Contains(",") Then
                                    Dim str1 As String = mtxt1.Text.Replace("<(", "").Replace(")>", "")
                                    Dim strLst As New List(Of String)(str1.Split(","))
                                    ' The key is Point(row, column), the same pairing used to look
                                    ' cells up in the second transaction; Dictionary.Add throws if
                                    ' a key repeats.
                                    dic1.Add(New Point(CInt(strLst(0)), CInt(strLst(1))), AsString(objId))
                                End If
                            End If
                        Next
                        ' Aborting discards the markers and the rebuild; only the dictionary of
                        ' ids survives into the second transaction.
                        tr.Abort()
                    End Using

                    Dim i1 As Integer = 0
                    Dim i2 As Integer = 0
                    '*** Copy Table Mtext to MTEXT
                    Using tr As Transaction = ActDbs.TransactionManager.StartTransaction

                        Dim tbl As Table = per1.ObjectId.GetObject(OpenMode.ForRead)
                        For i As Integer = row1 To row2
                            For j As Integer = col1 To col2
                                Using mtxt As New MText
                                    mtxt.SetDatabaseDefaults()
                                    ' The cell alignment is cast numerically, so it relies on the
                                    ' two enumerations sharing values for matching positions.
                                    mtxt.Attachment = CType(tbl.Cells(i, j).Alignment, AttachmentPoint)
                                    mtxt.Location = tbl.Cells(i, j).AttachmentPoint
                                    mtxt.TextHeight = tbl.Cells(i, j).TextHeight
                                    mtxt.TextStyleId = tbl.Cells(i, j).TextStyleId
                                    ' Each new MText is appended to ActSpc and added to the
                                    ' transaction before its field or contents are set.
                                    ActSpc.AppendEntity(mtxt)
                                    tr.AddNewlyCreatedDBObject(mtxt, True)
                                    Dim seg As New Point(i, j)
                                    If dic1.ContainsKey(seg) Then
                                        Dim mTtl As String = dic1(seg)
                                        Dim objCom As String = "%<\AcObjProp Object(%<\_ObjId "
                                        Dim strEnd As String = ">%).TextString>%"
                                        Dim expr As String = objCom & mTtl & strEnd
                                        Dim fld As New Field(expr)
                                        fld.Evaluate()
                                        mtxt.SetField(fld)
                                        tr.AddNewlyCreatedDBObject(fld, True)
                                        ' i1 counts field-linked copies and i2 plain copies; both
                                        ' appear in the closing message.
                                        mtxt.Update()
                                        i1 += 1
                                    Else
                                        mtxt.SetContents(tbl.Cells(i, j).TextString)
                                        i2 += 1
                                    End If
                                End Using
                            Next
                        Next

                        tr.Commit()
                    End Using

                    ActEdt.EchoString("DS> (" & CStr(i1) & ") Linked Fields, (" & CStr(i2) & ") Simple Mtext Created", True)

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Walks every layout block table record, that is model space and each paper space. Attributes
    ''' of block references go through FieldUpdate along with their owner id. Any other entity with
    ''' fields has its TEXT field re-evaluated, unless a child field has no value.
    ''' </summary>
    <CommandMethod("adsFldUpdateAll")>
    Public Sub UpdateAll()

        SetCommandHelp(ActEdt(), "")

        Dim count As Integer = 0
        Dim mdiDoc As Database = Application.DocumentManager.MdiActiveDocument.Database
        Using tr As Transaction = mdiDoc.TransactionManager.StartTransaction
            Dim bt As BlockTable = mdiDoc.BlockTableId.GetObject(OpenMode.ForRead)
            For Each clrId As ObjectId In bt
                Dim btr As BlockTableRecord = clrId.GetObject(OpenMode.ForWrite)
                If btr.IsLayout Then
                    For Each btrId As ObjectId In btr
                        Dim ent As Entity = btrId.GetObject(OpenMode.ForWrite, False, True)
                        If TypeOf ent Is BlockReference Then '  ********************** INSERT **********************
                            Dim blkRef As BlockReference = ent
                            For Each objId As ObjectId In blkRef.AttributeCollection
                                Dim attRef As AttributeReference = objId.GetObject(OpenMode.ForRead)
                                FieldUpdate(attRef, blkRef.ObjectId)
                            Next
                        Else '    ********************** DIMs & FIELDs ***********************
                            If ent.HasFields Then
                                ' exitFor does not end the child loop; it only records that some
                                ' child had a Nothing value, and that blocks evaluation.
                                Dim exitFor As Boolean = False
                                Dim excDictId As ObjectId = ent.ExtensionDictionary
                                Dim excDict As DBDictionary = excDictId.GetObject(OpenMode.ForRead)
                                Dim fldDictId As ObjectId = excDict.GetAt("ACAD_FIELD")
                                Dim fldDict As DBDictionary = fldDictId.GetObject(OpenMode.ForRead)
                                Dim idTxt As ObjectId = fldDict.GetAt("TEXT")
                                Dim fld As Field = idTxt.GetObject(OpenMode.ForWrite)
                                ' The entity is hidden while its field is checked and evaluated,
                                ' then set visible afterwards.
                                ent.Visible = False
                                Dim fldChildren() As Field = fld.GetChildren
                                For i2 As Integer = 0 To fldChildren.Length - 1
                                    Using fldChild As Field = fldChildren(i2)
                                        If fldChild.Value Is Nothing Then
                                            Dim x1 As String = fldChild.GetFieldCode
                                            Dim x2 As Object = fldChild.GetStringValue
                                            exitFor = True
                                        End If
                                    End Using
                                Next
                                If Not exitFor Then
                                    fld.Evaluate()
                                End If
                                ent.Visible = True
                                ' count includes every non-block entity with fields, even those
                                ' whose evaluation was skipped; attributes are not counted.
                                count += 1
                            End If
                        End If
                    Next
                End If
            Next
            tr.Commit()
        End Using
        EchoString(ActEdt, "DS> Updated (" & count.ToString & ") Objects.", True)

    End Sub

End Module
