' Provides the find-and-replace part of the drawing processor form. Rules are built in two grids,
' stored as records holding an object type, a find string and a replace string, loaded from data
' files, and applied to drawing objects. Each grid row becomes a property»operator»value triple,
' and rows are joined with ¦, the same format ReplaceEval splits apart. The form-level ReplaceData
' list holds the rules in list-box order. ReplaceTemp, ReplaceLast and ReplaceEdit carry the
' record being edited between events, so grid edits are saved back only when the list selection
' moves. ReplaceRules picks the rules for one object type, and ReplaceEval tests a rule's find
' conditions against an object through late-bound property reads before writing the replacement
' values.
Imports System.Windows.Forms
Imports DotNetSupp
Imports Teigha.DatabaseServices
Imports Teigha.Runtime


Partial Public Class DwgProcess
    Inherits System.Windows.Forms.Form


    'Find And Replace   ********************************************************




    Private Function ReplaceEval(ByVal PrcObj As Object, ByVal PrcRul As RepRec) As Boolean
        ' Stays False unless the find conditions pass and the replacement block runs.
        ReplaceEval = False
        ' FndVal is reused after the loop, so the RB and RE replacements read the value from the
        ' last find expression evaluated.
        Dim FndVal As Object = Nothing
        Dim BolRut As New List(Of Boolean)

        ' Each expression needs three »-separated parts: property name, operator and comparison
        ' text.
        For Each RULSTR As String In PrcRul.FndDat.Split("¦"c)                                        'eval set of find expressions

            Dim FndRec As Boolean = False
            FndVal = Nothing
            Dim FndEle() As String = RULSTR.Split("»"c)

            ' BlockName counts as a match without reading anything, so FndVal stays Nothing and
            ' the comparison below is skipped for it.
            If FndEle(0) = "BlockName" Then                                                             'get find value
                FndRec = True
            ElseIf FndEle(0) = "Hyperlink" Then
                ' Only the first hyperlink's name is compared. An object without hyperlinks leaves
                ' FndVal Nothing, which counts as no match.
                If PrcObj.HyperLinks.Count > 0 Then                                                 'find hyperlinks
                    Using hypColCur As HyperLinkCollection = CType(PrcObj.Hyperlinks, HyperLinkCollection)
                        FndVal = hypColCur(0).Name
                    End Using
                End If
            Else
                ' Any other name is read by late binding, so it must be a readable property of the
                ' object's runtime type.
                FndVal = CallByName(PrcObj, FndEle(0), CallType.Get)
            End If

            ' A property that returns Nothing fails the condition, because FndRec keeps its False
            ' start.
            If Not FndVal Is Nothing Then
                Select Case FndEle(1)
                    Case "="
                        ' FndVal is an Object, so these comparisons against the rule's text are
                        ' resolved at run time from the property's actual type.
                        FndRec = IIf(FndVal = FndEle(2), True, False)
                    Case "<"
                        FndRec = IIf(FndVal < FndEle(2), True, False)
                    Case "<="
                        FndRec = IIf(FndVal <= FndEle(2), True, False)
                    Case ">"
                        FndRec = IIf(FndVal > FndEle(2), True, False)
                    Case ">="
                        FndRec = IIf(FndVal >= FndEle(2), True, False)
                    Case "<>"
                        FndRec = IIf(FndVal <> FndEle(2), True, False)
                    Case "SB"
                        ' SB, SE and SC compare as text after upper-casing both sides, so 'Wall'
                        ' starts with 'WA'.
                        FndRec = FndVal.ToString.ToUpper.StartsWith(FndEle(2).ToUpper)
                    Case "SE"
                        FndRec = FndVal.ToString.ToUpper.EndsWith(FndEle(2).ToUpper)
                    Case "SC"
                        FndRec = FndVal.ToString.ToUpper.Contains(FndEle(2).ToUpper)
                End Select
            End If

            BolRut.Add(FndRec)              'add rule evaluation to collection

        Next

        ' Conditions are combined by AllTrue over BolRut; when it does not pass, nothing is
        ' written and the function returns False.
        If AllTrue(BolRut) = True Then              'do replacement if all true

            ' The object must be write-enabled before any property set; UpgradeOpen switches an
            ' object that was opened for read.
            If PrcObj.IsWriteEnabled = False Then       'update if needed
                PrcObj.UpgradeOpen()
            End If

            ' A failed property set clears this flag but does not stop the remaining replace
            ' expressions.
            Dim PrcOK As Boolean = True

            For Each RULSTR As String In PrcRul.RepDat.Split("¦"c)                               'eval set of replace expressions

                Dim RULEle() As String = RULSTR.Split("»"c)

                ' RB replaces the start, using the text SplitLast takes from the find data. With
                ' FndVal 'ABC-123', old text 'ABC' and new text 'XYZ', the remainder '-123' is
                ' appended to give 'XYZ-123'. If FndVal does not start with the old text, the
                ' plain new text is written.
                If RULEle(1) = "RB" Then
                    Dim OLDSTR As String = SplitLast(PrcRul.FndDat, "»")
                    If FndVal.ToString.ToUpper.StartsWith(OLDSTR.ToUpper) Then
                        RULEle(2) &= FndVal.ToString.Substring(OLDSTR.Length)
                    End If
                ElseIf RULEle(1) = "RE" Then
                    ' RE replaces the end the same way: 'ABC-123' with old text '123' and new text
                    ' '999' becomes 'ABC-' & '999' = 'ABC-999'.
                    Dim OLDSTR As String = SplitLast(PrcRul.FndDat, "»")
                    If FndVal.ToString.ToUpper.EndsWith(OLDSTR.ToUpper) Then
                        RULEle(2) = FndVal.ToString.Substring(0, FndVal.ToString.Length - OLDSTR.Length) & RULEle(2)
                    End If
                ElseIf RULEle(1) = "SP" Then
                    ' SP puts the given text before the current value, so text 'P-' and value '12'
                    ' give 'P-12'.
                    RULEle(2) &= CallByName(PrcObj, RULEle(0), CallType.Get)
                ElseIf RULEle(1) = "SR" Then
                    ' SR expects 'old|new' and replaces every occurrence of old in the current
                    ' value. Without a bar, the text is written unchanged as a literal.
                    If RULEle(2).Contains("|") Then
                        Dim TMPVAL As String = CallByName(PrcObj, RULEle(0), CallType.Get)
                        Dim REPARY() As String = RULEle(2).Split("|"c)
                        RULEle(2) = TMPVAL.Replace(REPARY(0), REPARY(1))
                    End If
                ElseIf RULEle(1) = "SS" Then
                    ' SS appends the given text after the current value. An '=' expression matches
                    ' none of these branches and writes its text as given.
                    RULEle(2) = CallByName(PrcObj, RULEle(0), CallType.Get) & RULEle(2)
                End If

                ' Hyperlink is rebuilt in the collection instead of being set through CallByName.
                ' hypColCur(0) is read first, so the object needs an existing hyperlink.
                If RULEle(0) = "Hyperlink" Then

                    Using hypColCur As HyperLinkCollection = CType(PrcObj.Hyperlinks, HyperLinkCollection)

                        ' The first hyperlink's description and sublocation are carried over, and
                        ' every entry is removed, so the object ends with exactly one hyperlink.
                        Dim hypRecCur As HyperLink = hypColCur(0)       'keep current hyperlink and empty the collection
                        While hypColCur.Count > 0
                            hypColCur.RemoveAt(0)
                        End While

                        Using hypRecNew As New HyperLink                'create revised hyperlink and add to collection

                            hypRecNew.Name = RULEle(2)
                            hypRecNew.Description = hypRecCur.Description
                            hypRecNew.SubLocation = hypRecCur.SubLocation
                            hypColCur.Add(hypRecNew)

                        End Using

                    End Using

                    ' Hyperlink values therefore never get the #FILCTR and #FILTOT substitution
                    ' below.
                    Continue For        'skip remainder of loop processing 

                End If

                ' If FilCtr is 3 and FilTot is 12, 'Sheet #FILCTR of #FILTOT' becomes 'Sheet 3 of
                ' 12'.
                RULEle(2) = RULEle(2).Replace("#FILCTR", FilCtr.ToString)
                RULEle(2) = RULEle(2).Replace("#FILTOT", FilTot.ToString)

                Try
                    ' The text is handed to the late-bound setter for conversion. A read-only or
                    ' missing property, or text the property cannot take, throws and is caught
                    ' here.
                    CallByName(PrcObj, RULEle(0), CallType.Set, DirectCast(RULEle(2), Object))
                Catch ex As System.Exception
                    PrcOK = False
                End Try

            Next

            If PrcOK = False Then
                ' One message per object names the drawing file and the object's handle, not which
                ' property failed.
                EchoString(ActEdt, "[" & DwgFil & "," & PrcObj.ObjectId.Handle.ToString() & "] One or more properties not set", True)
            End If

            ' True tells the caller the object matched, even if some properties were not set.
            Return True

        End If

    End Function

    Private Sub ReplaceFndGrd_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles ReplaceFndGrd.CellEndEdit
        ' Marks the grids as holding unsaved changes, so the next list selection change writes
        ' them into the previously selected record.
        ReplaceEdit = True
    End Sub

    Private Function ReplaceGrd2Str(ByVal GrdObj As DataGridView) As String
        Dim StrPrt As String
        ReplaceGrd2Str = ""
        ' The loop stops at RowCount - 2, so the grid's last row is never read.
        For GrdRowIdx As Int16 = 0 To GrdObj.RowCount - 2
            ' Rows whose first cell is Nothing or fails IsValid are skipped; operator and value
            ' cells are taken as they are.
            If Not GrdObj.Item(0, GrdRowIdx).Value Is Nothing AndAlso IsValid(GrdObj.Item(0, GrdRowIdx).Value.ToString) Then       'aggregate items in row
                StrPrt = GrdObj.Item(0, GrdRowIdx).Value & "»" & GrdObj.Item(1, GrdRowIdx).Value & "»" & GrdObj.Item(2, GrdRowIdx).Value
                ' The ¦ separator is added only once the result already has text, so rows
                ' Layer,=,0 and ColorIndex,>,3 give 'Layer»=»0¦ColorIndex»>»3'.
                ReplaceGrd2Str &= IIf(IsValid(ReplaceGrd2Str), "¦", "")
                ReplaceGrd2Str &= StrPrt
            End If
        Next
    End Function

    Private Sub ReplaceListUpdate()
        ' List positions match ReplaceData indexes one to one, which the selection handler relies
        ' on when it indexes ReplaceData.
        ReplacePrcLst.Items.Clear()
        For Each RepRecCur As RepRec In ReplaceData
            ' ReplaceTemp is overwritten here as a side effect of listing.
            ReplaceTemp = RepRecCur
            ReplacePrcLst.Items.Add(ReplaceTemp.ObjTyp)
        Next

    End Sub

    Private Sub ReplaceLoad_Click(sender As Object, e As System.EventArgs) Handles ReplaceLoad.Click
        Using LodDlg As New OpenFileDialog                                  'create execution file search dialog
            With LodDlg
                .Filter = "All Supported Formats|*.frd;*.fru|Find Replace Data (*.frd)|*.frd|Find Replace Unicode (*.fru)|*.fru"
                .Title = "Load Data File"
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Existing rules are cleared first, so loading replaces rather than merges.
                    ReplaceClear_Click(Nothing, Nothing)

                    Dim ReplaceEnc As System.Text.Encoding = System.Text.Encoding.Default
                    ' Files ending in FRU are read as UTF-16 Unicode; any other file uses the
                    ' system default code page.
                    If .FileName.ToUpper.EndsWith("FRU") Then                        'pick the correct encoding
                        ReplaceEnc = System.Text.Encoding.Unicode
                    End If

                    Using ReplaceFil As New IO.StreamReader(.FileName, ReplaceEnc)

                        ' The first line gives the record count. Three lines follow per record:
                        ' object type, find data and replace data.
                        For RecLop As Int16 = 1 To CInt(ReplaceFil.ReadLine)

                            ReplaceTemp.ObjTyp = ReplaceFil.ReadLine
                            ReplaceTemp.FndDat = ReplaceFil.ReadLine
                            ReplaceTemp.RepDat = ReplaceFil.ReadLine
                            ' Older property names are renamed, and the trailing » limits this to
                            ' whole names. 'ColorIndex»' does not contain 'Color»', so the rename
                            ' never applies twice.
                            ReplaceTemp.FndDat = ReplaceTemp.FndDat.Replace("Color»", "ColorIndex»")            'update old terms to new
                            ReplaceTemp.RepDat = ReplaceTemp.RepDat.Replace("Color»", "ColorIndex»")
                            ReplaceTemp.FndDat = ReplaceTemp.FndDat.Replace("TagString»", "Tag»")
                            ReplaceTemp.RepDat = ReplaceTemp.RepDat.Replace("TagString»", "Tag»")
                            ' TextString is renamed to Contents only for ObjMText; ObjText and
                            ' ObjAttribute still list TextString.
                            If ReplaceTemp.ObjTyp = "ObjMText" Then
                                ReplaceTemp.FndDat = ReplaceTemp.FndDat.Replace("TextString»", "Contents»")
                                ReplaceTemp.RepDat = ReplaceTemp.RepDat.Replace("TextString»", "Contents»")
                            End If

                            ReplaceData.Add(ReplaceTemp)
                        Next

                        ReplaceFil.Close()

                    End Using

                    ' The list box is rebuilt once, after every record has been read.
                    ReplaceListUpdate()

                End If
            End With
        End Using
    End Sub

    Private Sub ReplaceObjTyp_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles RepObjTyp.SelectedIndexChanged

        ' Changing the type clears both grids below, so a pending edit flag is dropped rather than
        ' saved.
        ReplaceEdit = False
        Dim ObjLst As String = ""
        Dim ObjRep As String = ""
        ' ObjLst holds properties that may be tested and ObjRep those that may be written, so
        ' read-only values such as Area or Length appear only in ObjLst.
        Select Case RepObjTyp.Text
            Case "Obj2dPolyline"
                ObjLst = "Area¦Length¦Elevation¦Closed¦LinetypeGeneration"
                ObjRep = "Elevation¦Closed¦LinetypeGeneration"
            Case "Obj3dPolyline"
                ObjLst = "Closed¦Length"
                ObjRep = "Closed"
            Case "Obj3dSolid"
                ObjLst = "Volume"
            Case "ObjArc"
                ObjLst = "Area¦EndAngle¦Radius¦StartAngle¦Thickness"
                ObjRep = "Radius¦StartAngle¦EndAngle¦Thickness"
            Case "ObjAttribute"
                ObjLst = "BlockName¦Tag¦TextString¦Height¦Rotation¦StyleName¦Alignment"
                ObjRep = "Tag¦TextString¦Height¦Rotation¦StyleName¦Alignment"
            Case "ObjBlockReference"
                ObjLst = "Name¦HasAttributes¦Rotation¦XScaleFactor¦YScaleFactor¦ZScaleFactor"
                ObjRep = "Rotation¦XScaleFactor¦YScaleFactor¦ZScaleFactor"
            Case "ObjCircle"
                ObjLst = "Area¦Circumference¦Diameter¦Radius¦Thickness"
                ObjRep = "Radius¦Thickness"
            Case "ObjDimension"
                ObjLst = "DimensionText¦Measurement"
                ObjRep = "DimensionText"
            Case "ObjEllipse"
                ObjLst = "Area¦StartAngle¦EndAngle"
                ObjRep = "StartAngle¦EndAngle"
            ' Types with no case body, and any unlisted type, keep empty strings and get only the
            ' common properties added below.
            Case "ObjFace"
            Case "ObjHatch"
                ObjLst = "Area¦Elevation¦PatternName¦PatternAngle¦PatternScale"
                ObjRep = "Elevation¦PatternName¦PatternAngle¦PatternScale"
            Case "ObjLeader"
            Case "ObjLine"
                ObjLst = "Angle¦Length¦Thickness"
                ObjRep = "Thickness"
            Case "ObjMLeader"
                ObjLst = "MText.Contents¦MText.Height¦MText.Rotation¦MText.Width¦MText.StyleName¦MText.AttachmentPoint"
                ObjRep = "MText.Contents¦MText.Height¦MText.Rotation¦MText.Width¦MText.StyleName¦MText.AttachmentPoint"
            Case "ObjMText"
                ObjLst = "Contents¦Height¦Rotation¦Width¦StyleName¦AttachmentPoint"
                ObjRep = "Contents¦Height¦Rotation¦Width¦StyleName¦AttachmentPoint"
            Case "ObjPoint"
                ObjLst = "Thickness"
                ObjRep = "Thickness"
            Case "ObjPolyline"
                ObjLst = "Area¦Length¦Elevation¦Closed¦LinetypeGeneration¦Thickness"
                ObjRep = "Elevation¦Closed¦LinetypeGeneration¦Thickness"
            Case "ObjMline"
            Case "ObjRasterImage"
                ObjLst = "Name¦ImageFile¦Height¦Rotation¦Width"
                ObjRep = "Name¦ImageFile"
            Case "ObjRay"
            Case "ObjRegion"
                ObjLst = "Area¦Perimeter"
            Case "ObjSolid"
                ObjLst = "Thickness"
                ObjRep = "Thickness"
            Case "ObjSpline"
                ObjLst = "Area¦Closed"
                ObjRep = "Closed"
            Case "ObjTable"
                ObjLst = "Height¦HorizontalCellMargin¦IsHeaderSuppressed¦IsTitleSuppressed¦VerticalCellMargin¦Width¦MinimumTableHeight¦MinimumTableWidth"
                ObjRep = "Height¦HorizontalCellMargin¦IsHeaderSuppressed¦IsTitleSuppressed¦VerticalCellMargin¦Width"
            Case "ObjText"
                ObjLst = "TextString¦Height¦Rotation¦StyleName¦Alignment"
                ObjRep = "TextString¦Height¦Rotation¦StyleName¦Alignment"
            Case "ObjXline"
        End Select

        'create lists of desired properties

        Dim ReplaceFieldList As New List(Of String)
        Dim ReplaceValueList As New List(Of String)
        ' Splitting an empty string yields one empty element, so a type with no entries adds a
        ' blank choice to its list.
        ReplaceFieldList.AddRange(ObjLst.Split("¦"c))
        ReplaceValueList.AddRange(ObjRep.Split("¦"c))

        ' '*' and every Obj type get the six common properties in both the find and the replace
        ' choices.
        If RepObjTyp.Text = "*" Or RepObjTyp.Text.StartsWith("Obj") Then
            Dim ObjVal() As String = {"ColorIndex", "Hyperlink", "Layer", "Linetype", "LinetypeScale", "Lineweight"}
            ReplaceFieldList.AddRange(ObjVal)
            ReplaceValueList.AddRange(ObjVal)
        End If

        ' These operator codes correspond to the cases in ReplaceEval. The replace list's '=' has
        ' no case there and writes the value unchanged.
        Dim FndExp() As String = {"=", "<", "<=", ">", ">=", "<>", "SB", "SE", "SC"}
        Dim RepExp() As String = {"=", "RB", "RE", "SP", "SR", "SS"}

        ' Rows are cleared before the combo choices are replaced, so no row keeps a value missing
        ' from its new list.
        ReplaceFndGrd.Rows.Clear()
        ReplaceRepGrd.Rows.Clear()

        Using GrdCbx As DataGridViewComboBoxColumn = ReplaceFndGrd.Columns(0)         'populate valid properties
            GrdCbx.Items.Clear()
            GrdCbx.Items.AddRange(ReplaceFieldList.ToArray)

        End Using

        Using GrdCbx As DataGridViewComboBoxColumn = ReplaceFndGrd.Columns(1)         'populate valid expressions
            GrdCbx.Items.Clear()
            GrdCbx.Items.AddRange(FndExp)
        End Using

        Using GrdCbx As DataGridViewComboBoxColumn = ReplaceRepGrd.Columns(0)         'populate valid properties
            GrdCbx.Items.Clear()
            GrdCbx.Items.AddRange(ReplaceValueList.ToArray)

        End Using

        Using GrdCbx As DataGridViewComboBoxColumn = ReplaceRepGrd.Columns(1)         'populate valid expressions
            GrdCbx.Items.Clear()
            GrdCbx.Items.AddRange(RepExp)

        End Using

    End Sub

    Private Sub ReplaceRepGrd_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles ReplaceRepGrd.CellEndEdit
        ReplaceEdit = True
    End Sub

    Private Sub ReplacePrcLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ReplacePrcLst.SelectedIndexChanged

        ' With no pending edits, the selected record is loaded into the type box and grids, and
        ' its index is saved in ReplaceLast.
        If ReplaceEdit = False Then
            ReplaceTemp = ReplaceData(ReplacePrcLst.SelectedIndex)
            ' The type is set before the grids are filled. If this raises the type handler, its
            ' clearing of both grids happens before the rows are loaded.
            RepObjTyp.Text = ReplaceTemp.ObjTyp
            ReplaceStr2Grd(ReplaceFndGrd, ReplaceTemp.FndDat)
            ReplaceStr2Grd(ReplaceRepGrd, ReplaceTemp.RepDat)
            ReplaceLast = ReplacePrcLst.SelectedIndex
        Else
            ' With pending edits, the grids are written back into the record shown before, not the
            ' one now selected.
            ReplaceTemp = ReplaceData(ReplaceLast)
            ReplaceTemp.FndDat = ReplaceGrd2Str(ReplaceFndGrd)
            ReplaceTemp.RepDat = ReplaceGrd2Str(ReplaceRepGrd)
            ' Storing ReplaceTemp back at ReplaceLast makes the edit part of ReplaceData.
            ReplaceData(ReplaceLast) = ReplaceTemp
            ReplaceEdit = False
            ' With no edit pending now, the newly selected rule is loaded as above.
            ReplacePrcLst_SelectedIndexChanged(sender, e)
        End If

    End Sub

    Private Function ReplaceRules(ByVal ObjTyp As String) As List(Of RepRec)
        ReplaceRules = New List(Of RepRec)
        For Each RepRecCur As RepRec In ReplaceData
            ReplaceTemp = RepRecCur
            ' Matching is exact and case-sensitive on the type name, and rules keep their
            ' ReplaceData order. With no match, an empty list is returned.
            If ObjTyp = ReplaceTemp.ObjTyp Then
                ReplaceRules.Add(ReplaceTemp)
            End If
        Next
    End Function

End Class
