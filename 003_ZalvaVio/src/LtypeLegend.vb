' A dialog that builds a linetype legend table in the active drawing. On load it restores its
' options from the registry, lists the drawing's linetypes except ByBlock and ByLayer, and
' preselects those used by model space entities. Accept asks for the table's upper-left point and
' builds a table with whichever of the Example, Name and Description columns are checked. For each
' selected linetype it fills a block named prefix plus linetype with one sample line, and places
' that block in the Example cell. Closing the form by any route writes the options back under the
' same registry key.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices

Public Class LtypeLegend

    ''' <summary>
    ''' Serves both as the registry subkey for every saved option and as the help topic passed to
    ''' ShowHelp.
    ''' </summary>
    Private ObjKey As String = "GenLinLeg"

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click

        Dim ColTab As SupGenTable.TableColumn
        Dim TabTem As Table
        Dim ColTem As List(Of SupGenTable.TableColumn)
        Dim IncRow As Integer
        Dim CurRow As Integer
        Dim CurLyn As String
        Dim CurDsc As String
        Dim LynNam As String
        Dim CurCol As Integer
        Dim LytBlk As BlockTableRecord
        Dim LynLin As Line
        Dim LtpObj As ObjectId
        Dim LytObj As ObjectId
        Dim LytRec As BlockTableRecord

        If LtpLst.SelectedItems.Count > 0 Then

            ' Hides the dialog so the user can pick in the drawing; it is not shown again, because
            ' Close follows whether or not a point is given.
            SupGenEditor.FormHide(SupGenEditor.ActEdt, Me, False)

            Dim InsPntOpts As PromptPointOptions = New PromptPointOptions(vbCrLf & "DS> Table Upper Left:")

            Dim InsPntRes As PromptPointResult
            InsPntRes = SupGenEditor.ActEdt.GetPoint(InsPntOpts)
            If InsPntRes.Status = PromptStatus.OK Then

                Using TmsTra As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

                    Dim BlkTab As BlockTable
                    BlkTab = SupExtDatabase.ActDbs.BlockTableId.GetObject(OpenMode.ForWrite)

                    Dim LinDct As Dictionary(Of String, String)
                    ' Maps linetype name to description; each selected list name must be a key
                    ' here, since it is indexed directly further down.
                    LinDct = SupExtDatabase.LtypeCommentDict(SupExtDatabase.ActDbs, False)

                    ' Column Information
                    ColTab = New SupGenTable.TableColumn
                    ColTem = New List(Of SupGenTable.TableColumn)

                    ' Columns are added in checkbox order, so the table's column order is always
                    ' Example, Name, Description, minus any unchecked ones.
                    If FldExa.Checked Then
                        ColTab.ColNam = "Example"
                        ' The Example width comes from the WidVal text and the factor 1.75, so a
                        ' picked or typed width drives the sample column.
                        ColTab.ColWid = SupGenDouble.MultiplyBy(SupGenStrings.ToDouble(WidVal.Text), 1.75)
                        ColTab.ColAli = 1
                        ColTem.Add(ColTab)
                    End If

                    If FldNam.Checked Then
                        ColTab.ColNam = "Name"
                        ColTab.ColWid = 15
                        ColTab.ColAli = 2
                        ColTem.Add(ColTab)
                    End If

                    If FldDes.Checked Then
                        ColTab.ColNam = "Description"
                        ColTab.ColWid = 45
                        ColTab.ColAli = 1
                        ColTem.Add(ColTab)
                    End If

                    ' Create Linetype Legend Table and Add to ModelSpace
                    TabTem = New Table
                    ' The picked point becomes the table position, matching the upper-left prompt.
                    TabTem.Position = InsPntRes.Value
                    SupGenTable.Initialize(TabTem, "Linetype Table", ColTem)

                    ' The table must be appended to its owner space before it is registered with
                    ' the transaction.
                    SupGenEditor.ActSpc.AppendEntity(TabTem)
                    TmsTra.AddNewlyCreatedDBObject(TabTem, True)

                    ' Set Table Size
                    IncRow = LtpLst.SelectedItems.Count + 1
                    SupGenTable.SetDataRowCount(TabTem, IncRow, 1)
                    CurRow = SupGenTable.FirstRow(TabTem) + 1

                    ' Process Each Selected Linetype
                    For Ctr = 0 To LtpLst.SelectedItems.Count - 1

                        ' Get Current Linetype Name and Description
                        CurLyn = LtpLst.SelectedItems(Ctr)
                        CurDsc = LinDct(CurLyn)

                        ' Name and Create Line Block Reference
                        LynNam = PreVal.Text.ToUpper & CurLyn.ToUpper

                        ' Whether new or existing, the block ends up holding a single line from
                        ' (0,0) to (10,0). An existing one is emptied first, so rerunning picks up
                        ' the current scale instead of stacking lines.
                        If Not BlkTab.Has(LynNam) Then

                            ' Create Line Type Legend Block
                            LytObj = SupExtDatabase.BlockAdd(SupExtDatabase.ActDbs, LynNam)
                            LytBlk = LytObj.GetObject(OpenMode.ForWrite)
                            LtpObj = SupGenBlockRec.AddLine(LytBlk, 0, 0, 10, 0)

                            ' Add Generic Line
                            LynLin = LtpObj.GetObject(OpenMode.ForWrite)
                            ' Assigned by name, so the linetype must exist in the drawing, which
                            ' holds for names taken from the list.
                            LynLin.Linetype = CurLyn
                            LynLin.LinetypeScale = SupGenStrings.ToDouble(SclVal.Text)

                        Else

                            ' Erase Contents of Block
                            LytRec = SupExtDatabase.BlockRecByName(SupExtDatabase.ActDbs, LynNam, OpenMode.ForWrite)
                            SupGenBlockRec.EmptyContents(LytRec, Nothing)

                            ' Add Generic Line to Existing Block
                            LtpObj = SupGenBlockRec.AddLine(LytRec, 0, 0, 10, 0)
                            LynLin = LtpObj.GetObject(OpenMode.ForWrite)
                            LynLin.Linetype = CurLyn
                            LynLin.LinetypeScale = SupGenStrings.ToDouble(SclVal.Text)

                        End If

                        ' Insert Block Reference into Section Column
                        CurCol = 0
                        ' Cells are matched by column name while CurCol tracks the index; a column
                        ' with any other name is left empty but still advances CurCol.
                        For Each ColInf As Column In TabTem.Columns

                            Select Case ColInf.Name

                                Case "Example"
                                    ' The sample block is scaled by the SclVal value, the same
                                    ' value used as the line's linetype scale.
                                    SupGenTable.SetBlock(TabTem, CurRow, CurCol, LynNam,
                                                         SupGenStrings.ToDouble(SclVal.Text))
                                Case "Name"
                                    TabTem.Cells(CurRow, CurCol).Value = CurLyn
                                    TabTem.Cells(CurRow, CurCol).Alignment = CellAlignment.MiddleCenter
                                Case "Description"
                                    TabTem.Cells(CurRow, CurCol).Value = CurDsc
                                    TabTem.Cells(CurRow, CurCol).Alignment = CellAlignment.MiddleLeft
                            End Select

                            CurCol += 1
                        Next

                        ' Increment Row Number
                        CurRow += 1
                    Next

                    ' Finalize Table Layout
                    TabTem.GenerateLayout()
                    TmsTra.Commit()
                End Using
            End If
            ' Runs even when the point prompt is cancelled, which also triggers the registry save
            ' in FormClosing.
            Close()
        Else
            ' Nothing is drawn and the dialog stays open so the user can select linetypes.
            MsgBox("No Linetypes Selected", MsgBoxStyle.Exclamation, Me.Text)

        End If
    End Sub

    Private Sub BlkAll_Click(sender As Object, e As EventArgs) Handles BlkAll.Click
        ' Selects every listed linetype.
        SupGenForms.SelectAll(LtpLst)
    End Sub

    Private Sub BlkNon_Click(sender As Object, e As EventArgs) Handles BlkNon.Click
        ' Clears the selection; Accept then only shows the warning.
        SupGenForms.SelectNone(LtpLst)
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close, whether from Cancel, the window or after Accept, so the last used
    ''' options are always kept.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "FldExa", FldExa.Checked)
        SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "FldNam", FldNam.Checked)
        SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "FldDes", FldDes.Checked)

        SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "PreVal", PreVal.Text)
        SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "SclVal", SclVal.Text)
        SupGenRegistry.RegPutValue("ZalvaVio", ObjKey, "WidVal", WidVal.Text)
    End Sub

    Private Sub MainForm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' Set Form Properties
        If SupGenEditor.DarkTheme(SupGenEditor.ActEdt) Then
            SupGenForms.SetDark(Me, False)
        End If

        ' The product name is prefixed to the title only outside the debugger.
        If Not System.Diagnostics.Debugger.IsAttached Then
            Me.Text = My.Application.Info.ProductName & " " & Me.Text
        End If

        ' Set Form Values
        FldExa.Checked = SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "FldExa", True)
        FldNam.Checked = SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "FldNam", True)
        FldDes.Checked = SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "FldDes", True)

        PreVal.Text = SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "PreVal", "ZLT-")
        SclVal.Text = SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "SclVal", "0.20")
        WidVal.Text = SupGenRegistry.RegGetValue("ZalvaVio", ObjKey, "WidVal", "5.75")

        ' Load Linetype Values into ListBox
        Using AcdTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction

            ' Name-to-ObjectId map; every linetype name found on a model space entity is looked up
            ' here directly.
            Dim LynDct As Dictionary(Of String, ObjectId) = SupExtDatabase.LtypeDictionary(SupExtDatabase.ActDbs, False)
            Dim LynLst As List(Of String) = SupExtDatabase.LtypeList(SupExtDatabase.ActDbs, False)
            ' Remove takes out only an exact-case match and does nothing when the name is absent.
            LynLst.Remove("ByBlock")
            LynLst.Remove("ByLayer")
            LtpLst.Items.AddRange(LynLst.ToArray)

            SupGenEditor.EchoString(SupGenEditor.ActEdt,
                    "DS> Determining Linetypes Used in Drawing ...", False)
            ' Only entities directly in model space are scanned; paper space and block contents do
            ' not affect the preselection.
            Dim ModSpc As BlockTableRecord = SupExtDatabase.ModelSpace(SupExtDatabase.ActDbs, OpenMode.ForWrite)
            Dim LinNam As String
            Dim LinEnt As Entity
            Dim LytObj As ObjectId
            Dim LytRec As LayerTableRecord
            Dim LtpRec As LinetypeTableRecord
            Dim UsdDct As Dictionary(Of String, ObjectId) = New Dictionary(Of String, ObjectId)

            ' Determine Used Linetypes
            For Each LnObj As ObjectId In ModSpc
                LinEnt = LnObj.GetObject(OpenMode.ForRead)
                LinNam = LinEnt.Linetype
                ' ByLayer is matched case-insensitively and replaced by the linetype of the
                ' entity's layer, so such entities mark their layer's linetype as used.
                If LinNam.ToUpper = "BYLAYER" Then
                    LytObj = LinEnt.LayerId
                    LytRec = LytObj.GetObject(OpenMode.ForRead)
                    LtpRec = LytRec.LinetypeObjectId.GetObject(OpenMode.ForRead)
                    LinNam = LtpRec.Name
                End If

                ' Each name is stored once, however many entities use it.
                If Not UsdDct.ContainsKey(LinNam) Then
                    UsdDct.Add(LinNam, LynDct(LinNam))
                End If
            Next

            ' Highlight Used Linetypes
            For Each LynUsd As KeyValuePair(Of String, ObjectId) In UsdDct
                ' An item is selected when its text is a key in UsdDct, using the default
                ' case-sensitive comparison; items never matched stay unselected.
                For Ctr = 0 To LtpLst.Items.Count - 1
                    If UsdDct.ContainsKey(LtpLst.Items(Ctr)) Then
                        LtpLst.SetSelected(Ctr, True)
                    End If
                Next
            Next

            SupGenEditor.EchoString(SupGenEditor.ActEdt,
                    "DS> Determining Linetypes Used in Drawing ... Done.", True)

            ' Nothing is changed here; the commit just ends the read transaction.
            AcdTrn.Commit()

        End Using

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ' Opens help for this dialog using the shared ObjKey.
        SupGenEditor.ShowHelp(SupGenEditor.ActEdt, ObjKey)
    End Sub

    Private Sub WidPik_Click(sender As Object, e As EventArgs) Handles WidPik.Click

        ' Hidden so the distance can be picked in the drawing; FormShow below brings it back
        ' whatever the result.
        SupGenEditor.FormHide(SupGenEditor.ActEdt, Me, False)

        Dim WidOpt As PromptDistanceOptions = New PromptDistanceOptions(vbCrLf & "DS> Width:")
        ' Zero and negative widths are rejected at the prompt, so WidVal only receives positive
        ' distances from here.
        WidOpt.AllowZero = False
        WidOpt.AllowNegative = False

        Dim WidRes As PromptDoubleResult = SupGenEditor.ActEdt.GetDistance(WidOpt)
        If WidRes.Status = PromptStatus.OK Then
            ' Stored with four decimals, e.g. 5.75 becomes "5.7500"; a cancelled prompt leaves the
            ' old text.
            WidVal.Text = WidRes.Value.ToString("0.0000")
        End If

        SupGenEditor.FormShow(SupGenEditor.ActEdt, Me, False)
    End Sub

End Class
