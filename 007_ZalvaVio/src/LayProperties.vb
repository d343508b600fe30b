' Edits the properties of the layer that holds an entity the user picks in the drawing. On load,
' the form hides itself and prompts for a top-level or nested entity, using the selection mode
' stored in the registry. It then fills the controls from that entity's layer record and keeps the
' record's id; if nothing is picked, the form closes. Shown reveals the form only once a layer id
' was captured. Accept writes every control back onto that same record in one transaction, and the
' validating handlers keep the name and color text in a form Accept can read.
Imports DotNetSupp.Supp
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenRegistry
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Bricscad.Windows
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports ZalvaVio.SupExtColor
Imports ZalvaVio.SupExtEditor
Imports ZalvaVio.SupExtWeights
Imports ZalvaVio.SupExtSelection
Public Class LayProperties
    ''' <summary>
    ''' Upper-cased layer name as loaded, so a rename that only changes letter case is not reported
    ''' as a clash with an existing layer.
    ''' </summary>
    Dim OrgNam As String = ""
    ''' <summary>
    ''' Id of the layer record being edited. Load sets it, Shown tests it before revealing the form,
    ''' and Accept opens it for write.
    ''' </summary>
    Dim LayOid As ObjectId = ObjectId.Null
    ''' <summary>
    ''' Registry key for the remembered selection mode, also passed as the help topic.
    ''' </summary>
    Dim ObjKey As String = "LayTblPrp"

#Region "Form Handlers"

    Private Sub Accept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Accept.Click
        Dim CurDoc = Application.DocumentManager.MdiActiveDocument
        Dim CurDb = CurDoc.Database
        Using CurTrans = CurDb.TransactionManager.StartTransaction()
            Dim LayTbl = CType(CurDb.LayerTableId.GetObject(OpenMode.ForRead), LayerTable)
            Dim LayTblRcd = CType(CurTrans.GetObject(LayOid, OpenMode.ForWrite), LayerTableRecord)
            LayTblRcd.Name = LayNam.Text
            ' Text without commas is read as an ACI index, such as "7". Three comma-separated
            ' parts, such as "255,128,0", become a true color. Any other part count leaves the
            ' layer color unchanged.
            If Not LayCol.Text.Contains(",") Then
                LayTblRcd.Color = Color.FromColorIndex(ColorMethod.ByAci, CShort(LayCol.Text))
            Else
                Dim ColXpl() As String = LayCol.Text.Split(",")
                If ColXpl.Length = 3 Then
                    LayTblRcd.Color = Color.FromRgb(CInt(ColXpl(0)), CInt(ColXpl(1)), CInt(ColXpl(2)))
                End If
            End If
            Dim LtpTbl = CType(CurDb.LinetypeTableId.GetObject(OpenMode.ForRead), LinetypeTable)
            ' The linetype combo holds only names read from this table at load, so looking the
            ' text up by name resolves to an existing record.
            LayTblRcd.LinetypeObjectId = CurTrans.GetObject(LtpTbl(LayLtp.Text), OpenMode.ForRead).ObjectId
            LayTblRcd.LineWeight = CType(WeightIndex(LayLwt.Text), LineWeight)
            Dim Tnr As Integer = CInt(LayTrn.Text)
            ' Converts the percentage typed by the user to an alpha value, where 0 is fully
            ' transparent. For example, 40 gives Fix(255*60/100) = 153, and load turns 153 back
            ' into 100 - 60 = 40. An entry of 0 gives 255, fully opaque.
            Dim Aln As Byte = CByte(Fix(255 * (100 - Tnr) / 100))
            LayTblRcd.Transparency = New Transparency(Aln)
            LayTblRcd.IsOff = LayOff.Checked
            ' The current layer's frozen flag is left alone, matching the checkbox that load
            ' disables for that layer.
            If LayTblRcd.ObjectId <> CurDb.Clayer Then LayTblRcd.IsFrozen = LayFrz.Checked
            LayTblRcd.IsLocked = LayLok.Checked
            LayTblRcd.IsPlottable = LayPlt.Checked
            LayTblRcd.Description = LayDes.Text
            CurTrans.Commit()
        End Using
        ' Reported after the commit because the new layer settings may not show on screen until
        ' the drawing is regenerated.
        EchoString(ActEdt, "DS> Some changes may require the drawing to be regenerated !!!", True)
        Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

    Private Sub ColSel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ColSel.Click
        Dim ClrDlg = New ColorDialog()
        ' Seeds the dialog with the color currently typed, so it opens on the layer's value.
        ClrDlg.Color = String2Color(LayCol.Text)
        ClrDlg.SetDialogTabs(ColorDialog.ColorTabs.AciPalette Or _
                             ColorDialog.ColorTabs.TrueColorPalette)
        If ClrDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim StrCol As String = ""
            ' Writes the chosen color back in the same text forms that Accept reads: an index for
            ' ACI colors, "R,G,B" otherwise.
            If ClrDlg.Color.ColorMethod = ColorMethod.ByAci Then
                StrCol = ClrDlg.Color.ColorIndex.ToString
            Else
                StrCol = ClrDlg.Color.Red.ToString() + _
                         "," + _
                         ClrDlg.Color.Green.ToString() + _
                         "," + _
                         ClrDlg.Color.Blue.ToString()
            End If
            LayCol.Text = StrCol
            ColSwt.BackColor = ClrDlg.Color.ColorValue
        End If
    End Sub

    Private Sub LayCol_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LayCol.Validating
        ' The swatch only follows valid text. Text that Accept cannot read as numbers cancels validation.
        If LayCol.Text.Split(",").All(Function(Prt) IsNumeric(Prt)) Then ColSwt.BackColor = String2System(LayCol.Text) Else e.Cancel = True
    End Sub

    Private Sub LayNam_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LayNam.Validating
        ' Names of dependent layers and of layer "0" are read-only, so they skip the checks below.
        If LayNam.ReadOnly Then Exit Sub
        Try
            ' ValidateSymbolName throws on an illegal name; the Catch turns that into the
            ' "Invalid" message and cancels. This check is skipped when the product is IntelliCAD.
            If ProductType(ActEdt) <> ProductEnum.IntelliCAD Then SymbolUtilityServices.ValidateSymbolName(LayNam.Text, False)
            ' Compared upper-cased against the original, so typing "walls" for a layer loaded as
            ' "Walls" skips the existence test.
            If LayNam.Text.ToUpper <> OrgNam AndAlso GenOther.LayerExistsX(LayNam.Text) Then
                EchoString(ActEdt, "Layer Name [" + LayNam.Text.ToUpper() + "] Exists", True)
                e.Cancel = True
            End If
        Catch ex As Exception
            EchoString(ActEdt, "Invalid Layer Name [" + LayNam.Text.ToUpper() + "]", True)
            e.Cancel = True
        End Try
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)
        ' The form stays invisible while the editor prompts, so the user can pick in the drawing.
        Opacity = 0
        FormHide(ActEdt, Me, False)
        LayLwt.Items.AddRange(WeightList(-1).ToArray)
        Dim LayObj As ObjectId = ObjectId.Null
        ' The remembered mode decides which prompt comes first. Choosing the other prompt's
        ' keyword switches to it and stores that mode for the next run.
        Select Case CStr(RegGetValue("ZalvaVio", ObjKey, "SelOpt", "Primary"))
            Case "Primary"
                Dim PriOpt As New PromptEntityOptions(vbCrLf & "Select Object or: [Nested]: ", "Nested") With {.AllowNone = True, .AllowObjectOnLockedLayer = True}
                Dim PriRes = ActEdt.GetEntity(PriOpt)
                Select Case PriRes.Status
                    Case PromptStatus.OK
                        LayObj = PriRes.ObjectId
                    Case PromptStatus.Keyword
                        Dim NstOpt As New PromptNestedEntityOptions(vbCrLf & "Select Nested Object:")
                        Dim NstRes = ActEdt.GetNestedEntity(NstOpt)
                        RegPutValue("ZalvaVio", ObjKey, "SelOpt", "Nested")
                        LayObj = NstRes.ObjectId
                End Select
            Case "Nested"
                Dim NstOpt As New PromptNestedEntityOptions(vbCrLf & "Select Nested Object or: [Primary]: ", "Primary") With {.AllowNone = True}
                Dim NstRes = ActEdt.GetNestedEntity(NstOpt)
                Select Case NstRes.Status
                    Case PromptStatus.OK
                        LayObj = NstRes.ObjectId
                    Case PromptStatus.Keyword
                        Dim PriOpt As New PromptEntityOptions(vbCrLf & "Select Primary Object:") With {.AllowNone = True, .AllowObjectOnLockedLayer = True}
                        Dim PriRes = ActEdt.GetEntity(PriOpt)
                        RegPutValue("ZalvaVio", ObjKey, "SelOpt", "Primary")
                        LayObj = PriRes.ObjectId
                End Select
        End Select
        ' A null id means the pick was cancelled or found nothing, so the form closes without
        ' being shown.
        If Not LayObj.IsNull Then
            Dim CurDb As Database = Application.DocumentManager.MdiActiveDocument.Database
            Using CurTrans As Transaction = CurDb.TransactionManager.StartTransaction()
                Dim LayEnt = CType(CurTrans.GetObject(LayObj, OpenMode.ForRead), Entity)
                Dim LayTbl = CType(CurDb.LayerTableId.GetObject(OpenMode.ForRead), LayerTable)
                ' The form edits the layer the picked entity sits on, not the entity itself.
                LayOid = LayEnt.LayerId
                Dim LayTblRcd = CType(CurTrans.GetObject(LayOid, OpenMode.ForRead), LayerTableRecord)
                LayNam.Text = LayTblRcd.Name
                If LayTblRcd.Color.ColorMethod = ColorMethod.ByAci Then
                    LayCol.Text = LayTblRcd.Color.ColorIndex.ToString
                Else
                    LayCol.Text = LayTblRcd.Color.Red.ToString() + _
                                  "," + _
                                  LayTblRcd.Color.Green.ToString() + _
                                  "," + _
                                  LayTblRcd.Color.Blue.ToString()
                End If
                ColSwt.BackColor = LayTblRcd.Color.ColorValue
                Dim LtpTbl = CType(CurDb.LinetypeTableId.GetObject(OpenMode.ForRead, False), LinetypeTable)
                For Each LtpTblId As ObjectId In LtpTbl
                    Dim LtpTblRcd = CType(CurTrans.GetObject(LtpTblId, OpenMode.ForRead, False), LinetypeTableRecord)
                    Dim AddLin As Boolean = True
                    ' Dependent linetypes are listed only for a dependent layer whose name shares
                    ' the prefix before "|". For example, layer "Site|Walls" gives "Site", so
                    ' "Site|DASHED" is listed. An independent layer lists no dependent linetypes.
                    If LtpTblRcd.IsDependent Then
                        If LayTblRcd.IsDependent Then
                            Dim LayPrt As String = LayTblRcd.Name.Substring(0, LayTblRcd.Name.IndexOf("|"))
                            If Not LtpTblRcd.Name.StartsWith(LayPrt) Then AddLin = False
                        Else
                            AddLin = False
                        End If
                    End If
                    If AddLin Then
                        Select Case LtpTblRcd.Name.ToUpper
                            ' BYLAYER and BYBLOCK are left out of the list because they are not
                            ' real linetypes a layer can use.
                            Case "BYLAYER", "BYBLOCK"
                                ' Ignore special Linetype
                            Case Else
                                LayLtp.Items.Add(LtpTblRcd.Name)
                                If LtpTblRcd.ObjectId = LayTblRcd.LinetypeObjectId Then LayLtp.Text = LtpTblRcd.Name
                        End Select
                    End If
                Next
                ' Removes the "mm" suffix and quote characters from the weight text, leaving the
                ' bare value.
                LayLwt.Text = WeightToString(LayTblRcd.LineWeight, -1, True).Replace("mm", "").Replace("""", "")
                Dim TrnVal As Integer = 0
                ' A transparency that is not set by alpha is shown as 0 percent.
                If LayTblRcd.Transparency.IsByAlpha Then TrnVal = CInt(100 - ((LayTblRcd.Transparency.Alpha / 255) * 100))
                LayTrn.Text = TrnVal.ToString
                LayDes.Text = LayTblRcd.Description
                LayOff.Checked = LayTblRcd.IsOff
                ' The current layer's freeze checkbox is disabled, because Accept never writes
                ' that flag for the current layer.
                LayFrz.Checked = LayTblRcd.IsFrozen : If LayTblRcd.ObjectId = CurDb.Clayer Then LayFrz.Enabled = False
                LayLok.Checked = LayTblRcd.IsLocked
                LayPlt.Checked = LayTblRcd.IsPlottable
                ' Captured after the name is filled in, for the duplicate-name check in the name
                ' validating handler.
                OrgNam = LayNam.Text.ToUpper
                If LayTblRcd.IsDependent OrElse LayTblRcd.Name = "0" Then LayNam.ReadOnly = True
                Cancel.Focus()
            End Using
        Else
            Close()
        End If
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' A layer id is valid only when load found a layer, so the form is shown only in that
        ' case.
        If LayOid.IsValid Then
            FormShow(ActEdt, Me, False)
            Opacity = 100
        End If
    End Sub


    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

#End Region

End Class
