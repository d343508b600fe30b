#Region " Imports "

Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput

#End Region

''' <summary>
''' Editor commands that build field expressions from picked annotations, show which objects a field
''' reads from, turn table cells into field-linked MText, and re-evaluate the fields in the drawing.
''' </summary>
Public Module FldCmdUtils

#Region " Combine "

    ''' <summary> 
    ''' Field Command "Combine" 
    ''' </summary>
    Public Sub Combine()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "")

        '---------------- AnnFldCom -------------------

        Dim RegPriVar As String = "AnnFldCom"

#Region " Option Initialization "

        ' The keyword the user picks is matched as a string by the Select Case below, so each
        ' keyword added here must equal one Case label exactly.
        Dim Opt As New PromptKeywordOptions("DS> Combine Option:")
        Opt.Keywords.Add("Add")
        Opt.Keywords.Add("Subtract")
        Opt.Keywords.Add("Multiply")
        Opt.Keywords.Add("Divide")
        Opt.Keywords.Add("Total")
        Opt.Keywords.Add("Join")

        ' The default keyword is the choice stored under MthOpt at the end of the previous run, or
        ' "Add" when nothing is stored yet.
        Opt.Keywords.Default = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegPriVar, "MthOpt", "Add"), String)

#End Region ' Option Initialization

        Dim Res As PromptResult = SupExtEditor.ActEdt.GetKeywords(Opt)

        ' Cancelling here leaves the Sub before the choice is stored, so the remembered default
        ' stays unchanged.
        If Res.Status <> PromptStatus.OK Then Exit Sub

        ' Fld stays empty when any later prompt is cancelled, and that empty value is what skips
        ' the insertion block after the Select Case.
        Dim Fld As String = ""

        ' fsp1 & id & fsp2 build a field that reads the TextString property of the object with
        ' that id, so the result follows later edits to the source annotation rather than copying
        ' its text once.
        Dim fsp1 As String = "%<\AcObjProp Object(%<\_ObjId "
        Dim fsp2 As String = ">%).TextString>%"

        Select Case Res.StringResult

#Region " Add "

            Case "Add"

                ' A nested pick lets the user take text that sits inside a block, and this first
                ' pick becomes the left operand of the expression.
                Dim Opt_Add As New PromptNestedEntityOptions(vbNewLine & "DS> Numeric Annotation:")
                Dim Res_Add As PromptNestedEntityResult = SupExtEditor.ActEdt.GetNestedEntity(Opt_Add)
                If Res_Add.Status <> PromptStatus.OK Then Exit Select

                Dim Opt_Add_2 As New PromptNestedEntityOptions(vbNewLine & "DS> Add Annotation:")
                Dim Res_Add_2 As PromptNestedEntityResult = SupExtEditor.ActEdt.GetNestedEntity(Opt_Add_2)
                If Res_Add_2.Status <> PromptStatus.OK Then Exit Select

                ' With ids A and B the result is %<\AcExpr %<\AcObjProp Object(%<\_ObjId
                ' A>%).TextString>%+%<\AcObjProp Object(%<\_ObjId B>%).TextString>% \f "%lu6">%,
                ' an expression field whose value is computed from the two texts, with the quoted
                ' string passed as the \f format switch.
                Fld = "%<\AcExpr "
                Fld = Fld & fsp1 & SupExtObjectId.AsString(Res_Add.ObjectId) & fsp2
                Fld = Fld & "+"
                Fld = Fld & fsp1 & SupExtObjectId.AsString(Res_Add_2.ObjectId) & fsp2
                Fld = Fld & " \f " & DotNetSupp.GenStrings.InQuotes("%lu6", Chr(34))
                Fld = Fld & ">%"

#End Region

#Region " Subtract "

            ' Same layout as Add but with "-", so the result is the first pick minus the second
            ' pick.
            Case "Subtract"

                Dim Opt_Sub As New PromptNestedEntityOptions(vbNewLine & "DS> Numeric Annotation:")
                Dim Res_Sub As PromptNestedEntityResult = SupExtEditor.ActEdt.GetNestedEntity(Opt_Sub)
                If Res_Sub.Status <> PromptStatus.OK Then Exit Select

                Dim Opt_Sub_2 As New PromptNestedEntityOptions(vbNewLine & "DS> Subtract Annotation:")
                Dim Res_Sub_2 As PromptNestedEntityResult = SupExtEditor.ActEdt.GetNestedEntity(Opt_Sub_2)
                If Res_Sub_2.Status <> PromptStatus.OK Then Exit Select

                Fld = "%<\AcExpr "
                Fld = Fld & fsp1 & SupExtObjectId.AsString(Res_Sub.ObjectId) & fsp2
                Fld = Fld & "-"
                Fld = Fld & fsp1 & SupExtObjectId.AsString(Res_Sub_2.ObjectId) & fsp2
                Fld = Fld & " \f " & DotNetSupp.GenStrings.InQuotes("%lu6", Chr(34))
                Fld = Fld & ">%"

#End Region

#Region " Multiply "

            ' Same layout as Add but with "*" between the two picked texts.
            Case "Multiply"

                Dim Opt_Mul As New PromptNestedEntityOptions(vbNewLine & "DS> Numeric Annotation:")
                Dim Res_Mul As PromptNestedEntityResult = SupExtEditor.ActEdt.GetNestedEntity(Opt_Mul)
                If Res_Mul.Status <> PromptStatus.OK Then Exit Select

                Dim Opt_Mul_2 As New PromptNestedEntityOptions(vbNewLine & "DS> Multiply By Annotation:")
                Dim Res_Mul_2 As PromptNestedEntityResult = SupExtEditor.ActEdt.GetNestedEntity(Opt_Mul_2)
                If Res_Mul_2.Status <> PromptStatus.OK Then Exit Select

                Fld = "%<\AcExpr "
                Fld = Fld & fsp1 & SupExtObjectId.AsString(Res_Mul.ObjectId) & fsp2
                Fld = Fld & "*"
                Fld = Fld & fsp1 & SupExtObjectId.AsString(Res_Mul_2.ObjectId) & fsp2
                Fld = Fld & " \f " & DotNetSupp.GenStrings.InQuotes("%lu6", Chr(34))
                Fld = Fld & ">%"

#End Region

#Region " Divide "

            ' Same layout as Add, with the first pick as the dividend and the second pick as the
            ' divisor.
            Case "Divide"

                Dim Opt_Div As New PromptNestedEntityOptions(vbNewLine & "DS> Numeric Annotation:")
                Dim Res_Div As PromptNestedEntityResult = SupExtEditor.ActEdt.GetNestedEntity(Opt_Div)
                If Res_Div.Status <> PromptStatus.OK Then Exit Select

                Dim Opt_Div_2 As New PromptNestedEntityOptions(vbNewLine & "DS> Divide By Annotation:")
                Dim Res_Div_2 As PromptNestedEntityResult = SupExtEditor.ActEdt.GetNestedEntity(Opt_Div_2)
                If Res_Div_2.Status <> PromptStatus.OK Then Exit Select

                Fld = "%<\AcExpr "
                Fld = Fld & fsp1 & SupExtObjectId.AsString(Res_Div.ObjectId) & fsp2
                Fld = Fld & "/"
                Fld = Fld & fsp1 & SupExtObjectId.AsString(Res_Div_2.ObjectId) & fsp2
                Fld = Fld & " \f " & DotNetSupp.GenStrings.InQuotes("%lu6", Chr(34))
                Fld = Fld & ">%"

#End Region

#Region " Total "

            Case "Total"

                Dim TVList As New List(Of Teigha.DatabaseServices.TypedValue)
                ' DXF group code 0 filters on entity type, so only MTEXT, MULTILEADER and TEXT
                ' objects can enter the selection.
                TVList.Add(New Teigha.DatabaseServices.TypedValue(0, "MTEXT,MULTILEADER,TEXT"))

                SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Annotation Objects ...")
                Dim F As New SelectionFilter(TVList.ToArray)
                Dim Res_Tot As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(F)
                If Res_Tot.Status <> PromptStatus.OK Then Exit Select

                ' The terms of the expression follow the order of the ids in the selection set.
                Dim Oil As List(Of ObjectId) = New List(Of  _
                    ObjectId)(Res_Tot.Value.GetObjectIds)

                Fld = "%<\AcExpr "

                ' "+" is written only between terms: objects A, B, C give A+B+C with no trailing
                ' operator, and a single object gives a one-term expression.
                For I As Integer = 0 To Oil.Count - 1
                    Fld = Fld & fsp1 & SupExtObjectId.AsString(Oil(I)) & fsp2
                    Fld = Fld & IIf(I < Oil.Count - 1, "+", "")
                Next

                Fld = Fld & " \f " & DotNetSupp.GenStrings.InQuotes("%lu6", Chr(34))
                Fld = Fld & ">%"

#End Region

#Region " Join "

            ' Join has no AcExpr wrapper, so its field is plain text made of each object's
            ' TextString field, with the separator placed between them.
            Case "Join"

                Dim TVList As New List(Of Teigha.DatabaseServices.TypedValue)
                TVList.Add(New Teigha.DatabaseServices.TypedValue(0, "MTEXT,MULTILEADER,TEXT"))

                SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Select Annotation Objects ...")
                Dim F As New SelectionFilter(TVList.ToArray)
                Dim Res_Join As PromptSelectionResult = SupExtEditor.ActEdt.GetSelection(F)
                If Res_Join.Status <> PromptStatus.OK Then Exit Select

                Dim Oil As List(Of ObjectId) = New List(Of  _
                    ObjectId)(Res_Join.Value.GetObjectIds)

                Dim OptStr As New PromptStringOptions(vbNewLine & "DS> Separator String:")
                ' AllowSpaces lets the user type a separator such as ", ". The default is the
                ' separator stored by the last Join, or a single space the first time.
                OptStr.AllowSpaces = True

                Dim DefaultMid As String = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", RegPriVar, "MidOpt", " "), String)
                OptStr.DefaultValue = DefaultMid

                Dim Res_Concat As PromptResult = SupExtEditor.ActEdt.GetString(OptStr)
                If Res_Concat.Status <> PromptStatus.OK Then Exit Select

                Dim MidTxt As String = Res_Concat.StringResult

                ' With ids A and B and the separator " - ", Fld becomes field(A) & " - " &
                ' field(B). Fld starts empty here because this Case never assigns the AcExpr
                ' prefix.
                For I As Integer = 0 To Oil.Count - 1
                    Fld = Fld & fsp1 & SupExtObjectId.AsString(Oil(I)) & fsp2
                    Fld = Fld & IIf(I < Oil.Count - 1, MidTxt, "")
                Next

                ' The separator is stored only after the loop has finished, so a cancelled Join
                ' does not change the remembered value.
                DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegPriVar, "MidOpt", MidTxt)

#End Region

        End Select

        '----------------- Insert Mtext with Field --------------------------

        If DotNetSupp.GenStrings.IsValid(Fld) Then

            ' Picking a point creates a new MText there. Typing the "Existing" keyword instead
            ' writes the field into an annotation that is already in the drawing.
            Dim Opt_Ins As New PromptPointOptions(vbNewLine & "DS> Upper Left Corner of Mtext:")
            Opt_Ins.Keywords.Add("Existing")
            Dim Res_Ins As PromptPointResult = SupExtEditor.ActEdt.GetPoint(Opt_Ins)

            If Res_Ins.Status = PromptStatus.OK Then

                '---------------- get ORTHOMODE value ----------------

                Dim First_ORTHOMODE_Value As Short = Application.GetSystemVariable("ORTHOMODE")

                '----------------- set ORTHOMODE to 1 to produce 90 rotated Mtext --------------------

                Application.SetSystemVariable("ORTHOMODE", CShort(1))

                ' The second point is rubber-banded from the first and sets both rotation and
                ' width. ORTHOMODE was forced to 1 just above so this direction stays orthogonal,
                ' and the saved value is restored after this prompt whatever its result.
                Dim Opt_Ins_W As New PromptPointOptions(vbNewLine & "DS> Second Point for Rotation & Width:")
                Opt_Ins_W.UseBasePoint = True
                Opt_Ins_W.BasePoint = Res_Ins.Value

                Dim Res_Width As PromptPointResult = SupExtEditor.ActEdt.GetPoint(Opt_Ins_W)

                If Res_Width.Status = PromptStatus.OK Then

                    ' The Using block disposes the transaction, so leaving it without Commit
                    ' discards the new MText and field.
                    Dim tr As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction

                    Using tr

                        ' CurrentSpaceId is whichever space is current, opened for write so the
                        ' new MText can be appended to it.
                        Dim btr As BlockTableRecord = SupExtDatabase.ActDbs().CurrentSpaceId.GetObject(OpenMode.ForWrite)

                        Dim Mt As New MText
                        Mt.SetDatabaseDefaults()
                        Mt.Location = Res_Ins.Value
                        ' Rotation comes from SupExtMath.AngleMath on the two points, and width is
                        ' their distance: (0,0) and (0,5) give a width of 5.
                        Mt.Rotation = SupExtMath.AngleMath(Res_Ins.Value, Res_Width.Value)
                        Mt.Width = SupExtMath.Distance(Res_Ins.Value, Res_Width.Value, False)

                        ' The MText is appended and registered with the transaction before
                        ' SetField, and the new field is then registered as a newly created object
                        ' as well.
                        btr.AppendEntity(Mt)
                        tr.AddNewlyCreatedDBObject(Mt, True)

                        Dim FldObj As New Field(Fld)
                        ' The field is evaluated before it is attached, so the new MText shows the
                        ' computed value straight away.
                        FldObj.Evaluate()
                        Mt.SetField(FldObj)

                        tr.AddNewlyCreatedDBObject(FldObj, True)

                        tr.Commit()

                    End Using

                End If

                '-------------- restore ORTHOMODE's state -----------------

                Application.SetSystemVariable("ORTHOMODE", First_ORTHOMODE_Value)

            ElseIf Res_Ins.Status = PromptStatus.Keyword Then

                Dim OptEnt As New PromptNestedEntityOptions(vbNewLine & "DS> Existing Annotation:")
                Dim ResEnt As PromptNestedEntityResult = SupExtEditor.ActEdt.GetNestedEntity(OptEnt)

                If ResEnt.Status = PromptStatus.OK Then

                    Dim TR As Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction

                    Using TR

                        ' The entity is opened for write because SetField below changes it.
                        Dim E As Entity = ResEnt.ObjectId.GetObject(OpenMode.ForWrite)

                        ' Existing fields are reached through the entity's extension dictionary,
                        ' then its ACAD_FIELD entry, then the TEXT key. The children of that TEXT
                        ' field are erased before the new field takes its place.
                        If E.HasFields Then

                            Dim Ext_D As DBDictionary = E.ExtensionDictionary().GetObject(OpenMode.ForRead)
                            Dim ACADField As DBDictionary = Ext_D.GetAt("ACAD_FIELD").GetObject(OpenMode.ForRead)
                            Dim TextField As Field = ACADField.GetAt("TEXT").GetObject(OpenMode.ForRead)

                            ' Each child is upgraded to write, erased, and then disposed by the
                            ' Using block.
                            For Each ChildField As Field In TextField.GetChildren()
                                Using ChildField
                                    ChildField.UpgradeOpen()
                                    ChildField.Erase()
                                End Using
                            Next

                        End If

                        Dim FldObj As New Field(Fld)
                        FldObj.Evaluate()

                        ' Example: choosing Existing on an MText that already shows a Join result
                        ' replaces that result with the new field, after the old child fields have
                        ' been erased.
                        E.SetField(FldObj)
                        TR.AddNewlyCreatedDBObject(FldObj, True)
                        TR.Commit()

                    End Using

                End If

            End If

        End If

        ' The chosen option is stored whenever the keyword prompt succeeded, even if a later
        ' prompt was cancelled, so the next run offers it as the default.
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", RegPriVar, "MthOpt", Res.StringResult)

    End Sub

#End Region

#Region " LinkSel "

    ''' <summary>
    ''' displays all objects linked to selected field object
    ''' </summary>
    Public Sub FindLink()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "")

        ' OprBeg and OprEnd delimit each object id inside a field code: "%<\_ObjId 123>%" yields
        ' the text "123".
        Dim OprBeg As String = "%<\_ObjId "
        Dim OprEnd As String = ">%"

        ' Lst keeps the extents in order: index 0 is the selected object and the rest are the
        ' referenced objects in field-code order. Ext grows to cover all of them for the zoom.
        Dim Lst As New List(Of Teigha.DatabaseServices.Extents3d)
        Dim Ext As New Teigha.DatabaseServices.Extents3d

        Dim FoundField As Boolean = False

        Dim Opt As New PromptNestedEntityOptions(vbNewLine & "Select Annotation Object:")
        Dim Res As PromptNestedEntityResult = SupExtEditor.ActEdt.GetNestedEntity(Opt)

        If Res.Status = PromptStatus.OK Then

            Dim Db As Teigha.DatabaseServices.Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database

            Using tr As Teigha.DatabaseServices.Transaction = Db.TransactionManager.StartTransaction

                ' Passing True for openErased lets even an erased object be read here.
                Dim A As Teigha.DatabaseServices.Entity = tr.GetObject(Res.ObjectId, Teigha.DatabaseServices.OpenMode.ForRead, False, True)

                If A.HasFields Then

                    ' Ext starts from the selected object's extents, and each referenced object is
                    ' added to it in the loop below.
                    Ext = A.GeometricExtents
                    Lst.Add(A.GeometricExtents)

                    Dim ED As Teigha.DatabaseServices.DBDictionary = tr.GetObject(A.ExtensionDictionary, Teigha.DatabaseServices.OpenMode.ForRead)
                    Dim ADF As Teigha.DatabaseServices.DBDictionary = tr.GetObject(ED.GetAt("ACAD_FIELD"), Teigha.DatabaseServices.OpenMode.ForRead)
                    Dim TEXTF As Teigha.DatabaseServices.Field = tr.GetObject(ADF.GetAt("TEXT"), Teigha.DatabaseServices.OpenMode.ForWrite)

                    ' The code of the TEXT field holds every nested reference, so for a Combine
                    ' result there is one %<\_ObjId ...>% occurrence per operand.
                    Dim Fld As String = TEXTF.GetFieldCode

                    If Fld.Contains(OprBeg) Then

                        Dim PosIni As Integer = 0

                        Do
                            ' IndexOf searches from PosIni for the next occurrence, and a result
                            ' of -1 ends the scan.
                            PosIni = Fld.IndexOf(OprBeg, PosIni)
                            If PosIni <= -1 Then Exit Do

                            Dim PosEnd As Integer = Fld.IndexOf(OprEnd, PosIni)
                            ' The text between the delimiter and the next ">%" must parse as a
                            ' Long for CLng. It is then wrapped in an IntPtr to form the ObjectId.
                            Dim SS As String = Fld.Substring(PosIni + OprBeg.Length, PosEnd - PosIni - OprBeg.Length)
                            Dim Id As Teigha.DatabaseServices.ObjectId = Teigha.DatabaseServices.ObjectId.Null
                            Id = New Teigha.DatabaseServices.ObjectId(New System.IntPtr(CLng(SS)))
                            Dim B As Teigha.DatabaseServices.Entity = tr.GetObject(Id, Teigha.DatabaseServices.OpenMode.ForRead, False, True)
                            Ext.AddExtents(B.GeometricExtents)
                            Lst.Add(B.GeometricExtents)
                            ' Moving PosIni past the start of the current occurrence stops the
                            ' next IndexOf from finding the same one again.
                            PosIni = PosIni + OprBeg.Length

                        Loop

                        ' FoundField is set only when the code holds at least one object
                        ' reference, so a field without any reference gets the "has no fields"
                        ' message.
                        FoundField = True

                    End If

                End If

            End Using

        End If

        If FoundField Then

            ' The view zooms to the window spanning all the collected extents, selected object
            ' included.
            SupExtEditor.ZoomWindow(SupExtEditor.ActEdt, Ext.MinPoint, Ext.MaxPoint, 0.05F)

            Dim I As Integer = 0

            ' Each extent is drawn as a rectangle in the XY plane, with Z set to 0, using
            ' temporary highlighted vectors in color 1.
            For Each Obj As Teigha.DatabaseServices.Extents3d In Lst

                Dim Pt1 As New Teigha.Geometry.Point3d(Obj.MinPoint.X, Obj.MinPoint.Y, 0)
                Dim Pt2 As New Teigha.Geometry.Point3d(Obj.MinPoint.X, Obj.MaxPoint.Y, 0)
                Dim Pt3 As New Teigha.Geometry.Point3d(Obj.MaxPoint.X, Obj.MaxPoint.Y, 0)
                Dim Pt4 As New Teigha.Geometry.Point3d(Obj.MaxPoint.X, Obj.MinPoint.Y, 0)

                SupExtEditor.ActEdt().DrawVector(Pt1, Pt2, 1, True)
                SupExtEditor.ActEdt().DrawVector(Pt2, Pt3, 1, True)
                SupExtEditor.ActEdt().DrawVector(Pt3, Pt4, 1, True)
                SupExtEditor.ActEdt().DrawVector(Pt4, Pt1, 1, True)

                ' From the second item on, a line is also drawn from the centre of the selected
                ' object to the centre of the linked one.
                If I > 0 Then SupExtEditor.ActEdt().DrawVector(SupExtExtents3d.Center(Lst(0)), SupExtExtents3d.Center(Obj), 1, True)

                I += 1

            Next

            ' The selected object is not counted: a field with two references gives a Lst.Count of
            ' 3 and a message of "(2)".
            SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Displaying (" & (Lst.Count - 1).ToString & _
                                             ") Field Linked Objects.")

        Else

            SupExtEditor.ActEdt.WriteMessage(vbLf & "DS> Selected Object Has No Fields !!!")

        End If

    End Sub

#End Region

#Region " Strip "

    Public Sub StripAll()

    End Sub

#End Region

    ''' <summary>
    ''' crate multiple simple fields from table
    ''' </summary>
    Public Sub TableMtext()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "")

        '----------- query for table name ---------

        Dim TabPop As New PromptEntityOptions(vbNewLine & "DS> Select Table Object:")
        TabPop.SetRejectMessage(vbNewLine & "Select only Table objects !!!")
        ' Passing True as the exact-match flag accepts only the Table class itself for the pick.
        TabPop.AddAllowedClass(GetType(Teigha.DatabaseServices.Table), True)
        TabPop.AllowNone = False

        Dim TabRes As PromptEntityResult = SupExtEditor.ActEdt.GetEntity(TabPop)

        If TabRes.Status <> PromptStatus.OK Then Exit Sub

        '------------ query for window selection -------------

        Dim OptPoint As New PromptPointOptions(vbNewLine & "DS> First Corner:")
        Dim ResPoint As PromptPointResult = SupExtEditor.ActEdt.GetPoint(OptPoint)

        If ResPoint.Status <> PromptStatus.OK Then Exit Sub

        ' The corner prompt rubber-bands from the first point, so the two points define the
        ' window.
        Dim Opt As New PromptCornerOptions(vbNewLine & "DS> Other Corner:", ResPoint.Value)
        Dim ResCorner As PromptPointResult = SupExtEditor.ActEdt.GetCorner(Opt)

        If ResCorner.Status <> PromptStatus.OK Then Exit Sub

        ' Building extents from the two corners sorts them, so LowerLeft and UpperRight do not
        ' depend on the order in which they were picked.
        Dim Ext As New Extents3d
        Ext.AddPoint(ResPoint.Value)
        Ext.AddPoint(ResCorner.Value)

        Dim SimpleCount As Integer
        Dim FieldCount As Integer = 0

        ' CellCoord maps a cell, stored as a Point with X = row and Y = column, to the id string
        ' of the MText that the table block draws for that cell.
        Dim  _
            CellCoord As _
                 _
            New System.Collections.Generic.Dictionary(Of System.Drawing.Point,  _
                                                       String)

        '---------------------- Execution ------------------------------------
        '------------- get a cell coord dictionary --------------
        '--- this will helpp find matching linked cells --------------

        Using TR1 As Teigha.DatabaseServices.Transaction = SupExtDatabase.ActDbs().TransactionManager.StartTransaction
            Dim tblObjId As ObjectId = TabRes.ObjectId
            Dim Tb As Teigha.DatabaseServices.Table = tblObjId.GetObject(OpenMode.ForWrite)
            ' HitTest at the window corners finds the cells under them. Min and Max keep both
            ' loops ascending whichever corner falls in which cell.
            Dim htiLow As TableHitTestInfo = Tb.HitTest(SupExtExtents3d.LowerLeft(Ext), Vector3d.ZAxis)
            Dim htiUp As TableHitTestInfo = Tb.HitTest(SupExtExtents3d.UpperRight(Ext), Vector3d.ZAxis)
            Dim col1 As Integer = Math.Min(htiLow.Column, htiUp.Column)
            Dim col2 As Integer = Math.Max(htiLow.Column, htiUp.Column)
            Dim row1 As Integer = Math.Min(htiLow.Row, htiUp.Row)
            Dim row2 As Integer = Math.Max(htiLow.Row, htiUp.Row)
            For RowPtr As Integer = row1 To row2
                For ColPtr As Integer = col1 To col2
                    ' Each cell in range gets a placeholder such as "<(2,3)>" for row 2, column 3,
                    ' so that after the rebuild each generated MText can be matched to its cell by
                    ' its text.
                    Tb.Cells(RowPtr, ColPtr).TextString = _
                        String.Concat("<(", RowPtr, ",", ColPtr, ")>")
                Next
            Next
            ' Rebuilding the table block writes the placeholder texts into the MText entities of
            ' the block record that is scanned next.
            Tb.RecomputeTableBlock(True)
            Dim btrId As ObjectId = Tb.BlockTableRecord
            Dim btr As BlockTableRecord = btrId.GetObject(OpenMode.ForRead)
            For Each objId As ObjectId In btr
                ' Only MText entities of the block are examined. Lines and other geometry of the
                ' table block are skipped by their class name.
                If objId.ObjectClass.Name = "AcDbMText" Then
                    Dim Mt As MText = objId.GetObject(OpenMode.ForRead)
                    If Mt.Text.StartsWith("<(") = True And _
                        Mt.Text.EndsWith(")>") = True And _
                        Mt.Text.Contains(",") = True Then
                        ' "<(2,3)>" becomes "2,3", then the list {"2","3"}, then the key
                        ' Point(2,3).
                        Dim CoordStr As String = Mt.Text.Replace("<(", "").Replace(")>", "")
                        Dim CoordList As New List(Of String)(CoordStr.Split(","))
                        CellCoord.Add _
                            (New  _
                             System.Drawing.Point(CInt(CoordList(0)),  _
                                                   CInt(CoordList(1))),  _
                             SupExtObjectId.AsString(objId))
                    End If
                End If
            Next
            ' Aborting discards the placeholders and the rebuild, so the table keeps its original
            ' texts and only the collected ids survive this pass.
            TR1.Abort()
        End Using

        ' The same window and hit tests are repeated, so this pass visits the same cell range as
        ' the first one.
        Using tr As Teigha.DatabaseServices.Transaction =  _
            SupExtDatabase.ActDbs().TransactionManager.StartTransaction

            Dim tblObjId As ObjectId = TabRes.ObjectId
            Dim Tb As Teigha.DatabaseServices.Table = tblObjId.GetObject(OpenMode.ForRead)
            Dim htiLow As TableHitTestInfo = Tb.HitTest(SupExtExtents3d.LowerLeft(Ext), Vector3d.ZAxis)
            Dim htiUp As TableHitTestInfo = Tb.HitTest(SupExtExtents3d.UpperRight(Ext), Vector3d.ZAxis)
            Dim col1 As Integer = Math.Min(htiLow.Column, htiUp.Column)
            Dim col2 As Integer = Math.Max(htiLow.Column, htiUp.Column)
            Dim row1 As Integer = Math.Min(htiLow.Row, htiUp.Row)
            Dim row2 As Integer = Math.Max(htiLow.Row, htiUp.Row)
            For RowPtr As Integer = row1 To row2
                For ColPtr As Integer = col1 To col2
                    ' One new MText is made per cell, taking the cell's alignment, attachment
                    ' point, text height and text style.
                    Dim My_Mt As New MText

                    Using My_Mt

                        My_Mt.SetDatabaseDefaults()
                        My_Mt.Attachment = Tb.Cells(RowPtr, ColPtr).Alignment
                        My_Mt.Location = Tb.Cells(RowPtr, ColPtr).AttachmentPoint
                        My_Mt.TextHeight = Tb.Cells(RowPtr, ColPtr).TextHeight
                        My_Mt.TextStyleId = Tb.Cells(RowPtr, ColPtr).TextStyleId
                        SupExtEditor.ActSpc().AppendEntity(My_Mt)
                        tr.AddNewlyCreatedDBObject(My_Mt, True)

                        Dim RowP As New System.Drawing.Point(RowPtr, ColPtr)
                        ' A cell with a matched block MText gets a field that reads that MText's
                        ' TextString. A cell without a match gets a plain copy of its text, and
                        ' the two counters record which path each cell took.
                        If CellCoord.ContainsKey(RowP) Then
                            '------- here we should link the Mtext to the Tables
                            Dim Idstr As String = CellCoord.Item(RowP)
                            Dim Head As String = "%<\AcObjProp Object(%<\_ObjId "
                            Dim Tail As String = ">%).TextString>%"
                            Dim Str As String = String.Concat(Head, Idstr, Tail)
                            Dim FldObj As Field = New Field(Str)
                            FldObj.Evaluate()
                            My_Mt.SetField(FldObj)
                            tr.AddNewlyCreatedDBObject(FldObj, True)
                            SupExtEntity.Update(My_Mt)
                            FieldCount = FieldCount + 1
                        Else
                            SupExtText.SetContents(My_Mt, Tb.Cells(RowPtr, ColPtr).TextString)
                            SimpleCount = SimpleCount + 1
                        End If

                    End Using

                Next
            Next
            tr.Commit()
        End Using

        ' The summary reports the linked and plain counts, which together equal the number of
        ' cells in the window.
        SupExtEditor.EchoString( _
            SupExtEditor.ActEdt(), _
            (("DS> (" & FieldCount.ToString & ") Linked Fields, (" & SimpleCount.ToString & ") Simple Mtext Created")), _
            True)

    End Sub

    ''' <summary>
    ''' udates all field object in drawing
    ''' </summary>
    Public Sub UpdateAll()

        SupExtEditor.SetCommandHelp(SupExtEditor.ActEdt(), "")

        Dim Db As Database = Application.DocumentManager.MdiActiveDocument.Database
        Dim CntFld As Integer = 0

        Using tr As Transaction = Db.TransactionManager.StartTransaction

            Dim Bt As BlockTable = tr.GetObject(Db.BlockTableId, OpenMode.ForRead)

            ' Every block table record is visited, but only layout records, the model space and
            ' paper space layouts, are processed.
            For Each btrId As ObjectId In Bt

                Dim btr As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForWrite)

                If btr.IsLayout Then

                    For Each Oid As ObjectId In btr

                        ' Each entity is opened for write, and passing True as the last argument
                        ' opens even erased ones.
                        Dim Ent As Entity = tr.GetObject(Oid, OpenMode.ForWrite, False, True)

                        ' For a block reference only its attributes are handled, by passing each
                        ' one with the owning reference's id to SupExtAttributeRef.FieldUpdate.
                        ' The reference itself is not counted in CntFld.
                        If TypeOf Ent Is BlockReference Then

                            Dim Bref As BlockReference = Ent

                            For Each Aid As ObjectId In Bref.AttributeCollection

                                Dim Att As AttributeReference = Aid.GetObject(OpenMode.ForRead)
                                SupExtAttributeRef.FieldUpdate( _
                                    Att, _
                                    Bref.ObjectId)

                            Next

                        Else

                            If Ent.HasFields Then

                                Dim OnlyError As Boolean = False

                                '----------------- Collect old ObjectIds with FieldError --------------------------

                                Dim Id As ObjectId = Ent.ExtensionDictionary()

                                ' The entity's top field is reached through its extension
                                ' dictionary, then the ACAD_FIELD entry, then the TEXT key, and
                                ' opened for write so it can be evaluated.
                                Dim DicExt As DBDictionary = Id.GetObject(OpenMode.ForRead)
                                Id = DicExt.GetAt("ACAD_FIELD")
                                Dim DicACADFLD As DBDictionary = Id.GetObject(OpenMode.ForRead)
                                Id = DicACADFLD.GetAt("TEXT")
                                Dim FldText As Field = Id.GetObject(OpenMode.ForWrite)

                                ' The entity is hidden while its child fields are checked and is
                                ' made visible again once the check and any evaluation are done.
                                Ent.Visible = False

                                For Each Item As Field In FldText.GetChildren()
                                    Using Item
                                        ' Any child field whose Value is Nothing sets OnlyError.
                                        If Item.Value Is Nothing Then
                                            Dim FC As String = Item.GetFieldCode
                                            Dim VL As Object = Item.GetStringValue
                                            OnlyError = True
                                        End If
                                    End Using
                                Next

                                ' The top field is evaluated only when every child has a value,
                                ' and otherwise it is left unchanged.
                                If OnlyError Then
                                Else
                                    FldText.Evaluate()
                                End If

                                Ent.Visible = True
                                ' The count includes each entity with fields whether or not its
                                ' field was evaluated.
                                CntFld = CntFld + 1

                            End If

                        End If

                    Next

                End If

            Next

            ' Nothing is written until this single Commit, which covers all layouts at once.
            tr.Commit()

        End Using

        ' The reported number is CntFld, so attributes updated inside block references are not
        ' included in it.
        SupExtEditor.EchoString( _
               SupExtEditor.ActEdt(), _
               ("DS> Updated (" & CntFld.ToString & ") Objects."), _
               True)

    End Sub

End Module
