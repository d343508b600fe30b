' Builds BricsCAD field expressions that show a property of a drawing object, and applies them in
' one of two ways. On the Create tab, a multi-line template is stamped as one MText per selected
' entity. On the other tab, existing block attributes are retargeted to a picked object. The
' property and format controls feed ExpressionUpdate, which rewrites ExpTxt. FldIns pastes that
' expression into the template, where the literal OBJECTID is later replaced per object.
' ObjSel_Click fills OidCol, which the Create path of Accept_Click then consumes, and control
' values round-trip through the registry on load and close.
Imports Bricscad.ApplicationServices
Imports Bricscad.Colors
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.Colors
Imports Teigha.GraphicsInterface
Imports Teigha.Geometry

Imports DotNetSupp.GenStrings
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenRegistry
Imports DotNetSupp.GenSystem

Public Class FldLabelObj
    ''' <summary>
    ''' Properties whose values are numbers; they get the unit, precision, prefix/suffix and
    ''' conversion switches.
    ''' </summary>
    Private NumLst As New List(Of String)(New String() {"Area", "Circumference", "Diameter", "Elevation", "Length", "Radius", "Thickness"})
    ''' <summary>
    ''' Properties whose values are points; they take the numeric switches plus a point-component
    ''' switch but no conversion factor.
    ''' </summary>
    Private PntLst As New List(Of String)(New String() {"Center", "Delta", "End", "Start"})
    ''' <summary>
    ''' Replaced wholesale by each successful ObjSel_Click and read only by the Create branch of
    ''' Accept_Click.
    ''' </summary>
    Private OidCol As New List(Of ObjectId)            '-- Local Collection
    ''' <summary>
    ''' Serves both as the registry subkey for saved settings and as the help topic key.
    ''' </summary>
    Private ObjKey As String = "AnnFldAdd"
    '
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        ' The mode is chosen by the selected tab's caption, so renaming the Create tab changes
        ' which branch runs.
        If TabCon.SelectedTab.Text.StartsWith("Create") Then
            If OidCol.Count > 0 Then
                If IsValid(TplTxt.Text) Then
                    Dim Dwg As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
                    Using Tx As Transaction = Dwg.TransactionManager.StartTransaction()
                        Using Blt As BlockTable = CType(Dwg.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                            Using Acs As BlockTableRecord = CType(Tx.GetObject(Dwg.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord)
                                ProgressInit(ActEdt(), "Processing: ", OidCol.Count)
                                For Each Oid As ObjectId In OidCol
                                    Using Enx As Entity = CType(Tx.GetObject(Oid, OpenMode.ForWrite, False), Entity)
                                        Dim Ptx As PointXYZ = P3D2XYZ(Enx.GeometricExtents.Center)
                                        Dim ObjIdStr As String = ObjHnd2ID(Oid.Handle.Value).ToString
                                        ' OBJECTID is replaced in every field of the template for
                                        ' this entity, and CRLF becomes \P so each template line
                                        ' becomes an MText paragraph break.
                                        Dim Msg As String = TplTxt.Text.Replace("OBJECTID", ObjIdStr).Replace(vbCrLf, "\P")
                                        Using Mtx As New MText
                                            Mtx.SetDatabaseDefaults(Dwg)
                                            Mtx.Location = New Point3d(Ptx.X, Ptx.Y, 0)
                                            Mtx.Attachment = AttachmentPoint.MiddleCenter
                                            Mtx.Contents = Msg
                                            Acs.AppendEntity(Mtx)
                                            ' The field's extension dictionary is read after
                                            ' AppendEntity and before AddNewlyCreatedDBObject.
                                            ' Evaluate fills in the displayed value so the new
                                            ' label does not show an unevaluated field.
                                            If Mtx.HasFields Then
                                                Dim Dic As DBDictionary = CType(Tx.GetObject(Mtx.ExtensionDictionary, OpenMode.ForRead), DBDictionary)
                                                Dim Fic As DBDictionary = CType(Tx.GetObject(Dic.GetAt("ACAD_FIELD"), OpenMode.ForRead), DBDictionary)
                                                Dim Fld As Field = CType(Tx.GetObject(Fic.GetAt("TEXT"), OpenMode.ForWrite), Field)
                                                Fld.Evaluate()
                                            End If
                                            Tx.AddNewlyCreatedDBObject(Mtx, True)
                                        End Using
                                    End Using
                                    ProgressBump(ActEdt())
                                Next
                                ProgressStop(ActEdt())
                            End Using
                        End Using
                        ' All labels commit together, so an exception on any entity discards every
                        ' label in the batch.
                        Tx.Commit()
                    End Using
                    ' The form closes only after a successful commit; blank-template and
                    ' empty-selection cases keep it open with a message.
                    Close()
                Else
                    MsgBox("Template Text is Blank !", MsgBoxStyle.Exclamation, Me.Text)
                End If
            Else
                MsgBox("No Objects Selected !", MsgBoxStyle.Exclamation, Me.Text)
            End If
        Else                                             '-- Do Update Text
            Dim AtrHnd As Long
            Dim Hnd As Long
            ' The form is hidden and closed before prompting, but this handler keeps running so
            ' the command-line pick loop can proceed.
            Me.Hide()
            Close()
            Dim Act As Boolean = False
            Dim Dwg As Database = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            ' One transaction spans every pick, and cancelling either prompt ends the loop and
            ' commits all attributes changed so far.
            Using Tx As Transaction = Dwg.TransactionManager.StartTransaction()
                Do While Act = False
                    If AcdApp.PmtGetObject("DS> Referenced Object: ", Hnd, Nothing, "", "") Then
                        If AcdApp.PmtGetObjNested("DS> Modify Attribute: ", AtrHnd, Nothing) Then
                            ' The nested pick returns a handle, which is resolved without creating
                            ' an id when the handle is absent.
                            Dim Obj As ObjectId = Dwg.GetObjectId(False, New Handle(AtrHnd), 0)
                            Dim AtrRef As AttributeReference = CType(Tx.GetObject(Obj, OpenMode.ForWrite), AttributeReference)
                            ' The attribute text comes from ExpTxt, not from the template, so the
                            ' update uses the expression last built on the form with the first
                            ' pick's id substituted.
                            AtrRef.TextString = ExpTxt.Text.Replace("OBJECTID", ObjHnd2ID(Hnd).ToString)
                            Dim Dic As DBDictionary = CType(Tx.GetObject(AtrRef.ExtensionDictionary, OpenMode.ForRead), DBDictionary)
                            Dim Fic As DBDictionary = CType(Tx.GetObject(Dic.GetAt("ACAD_FIELD"), OpenMode.ForRead), DBDictionary)
                            Dim Fld As Field = CType(Tx.GetObject(Fic.GetAt("TEXT"), OpenMode.ForWrite), Field)
                            Fld.Evaluate()
                            ' Lets the drawing repaint the updated attribute before the next
                            ' prompt.
                            DoEvents()
                        Else
                            Act = True
                        End If
                    Else
                        Act = True
                    End If

                Loop
                Tx.Commit()
            End Using
        End If

    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub
 
    Private Sub CnvFac_Validated(sender As Object, e As EventArgs) Handles CnvFac.Validated
        ' Only one operator is applied, tested in the order * / + -, and only the first two
        ' operands are used, so "25.4*2*3" gives 50.8.
        If CnvFac.Text.Contains("*") Then
            Dim Arg As New List(Of String)(CnvFac.Text.Split("*"c))
            Dim Num As Double = CDbl(Arg(0)) * CDbl(Arg(1))
            ' Results are written back with a fixed number of decimals, e.g. "10/4" becomes
            ' 2.5000000000000000, before the expression is rebuilt.
            CnvFac.Text = Num.ToString("F16")
        ElseIf CnvFac.Text.Contains("/") Then
            Dim Arg As New List(Of String)(CnvFac.Text.Split("/"c))
            Dim Num As Double = CDbl(Arg(0)) / CDbl(Arg(1))
            CnvFac.Text = Num.ToString("F16")
        ElseIf CnvFac.Text.Contains("+") Then
            Dim Arg As New List(Of String)(CnvFac.Text.Split("+"c))
            Dim Num As Double = CDbl(Arg(0)) + CDbl(Arg(1))
            CnvFac.Text = Num.ToString("F8")
        ElseIf CnvFac.Text.Contains("-") AndAlso Not CnvFac.Text.StartsWith("-") Then
            Dim Arg As New List(Of String)(CnvFac.Text.Split("-"c))
            Dim Num As Double = CDbl(Arg(0)) - CDbl(Arg(1))
            CnvFac.Text = Num.ToString("F8")
        End If
        ExpressionUpdate()
    End Sub

    ''' <summary>
    ''' Assembles the field code from the current control values. Example: Length, Decimal, FldDec
    ''' "0.00" (index 3), no prefix/suffix, factor 1 gives %&lt;\AcObjProp Object(%&lt;\_ObjId
    ''' OBJECTID&gt;%).Length \f "%lu2%pr2"&gt;%. Selecting "(none)" omits the \f switch entirely.
    ''' </summary>
    Private Sub ExpressionUpdate()
        Dim Txt As String = ""
        '
        Txt &= "%<\AcObjProp Object(%<\_ObjId OBJECTID>%)"
        Txt &= "." & FldPrp.Text
        If FldFmt.Text <> "(none)" Then
            If NumLst.Contains(FldPrp.Text) Or PntLst.Contains(FldPrp.Text) Then
                Txt &= " \f """                          '-- Open Format Switch
                Select Case FldFmt.Text
                    Case "Current"
                        Txt &= "%lu6" '-- Current Format
                    Case "Architectural"
                        Txt &= "%lu4" '-- Architectural Format
                    Case "Engineering"
                        Txt &= "%lu3" '-- Engineering Format
                    Case "Fractional"
                        Txt &= "%lu5" '-- Fractional Format
                    Case "Scientific"
                        Txt &= "%lu1" '-- Scientific Format
                    Case Else
                        Txt &= "%lu2" '-- Default Format
                End Select
                ' FldDec items are "Current" then "0" through "0.00000000", so the selected index
                ' minus one is the number of decimal places.
                If Me.FldDec.Text <> "Current" Then Txt &= "%pr" & Format(Me.FldDec.SelectedIndex - 1, "0")
                If IsValid(PreStr.Text) OrElse IsValid(SufStr.Text) Then
                    Txt &= "%ps["
                    ' Commas are removed because the comma separates prefix from suffix inside
                    ' %ps[...].
                    Txt &= Me.PreStr.Text.Replace(",", "")
                    Txt &= ","
                    Txt &= Me.SufStr.Text.Replace(",", "")
                    Txt &= "]"
                End If
                If PntLst.Contains(FldPrp.Text) Then
                    ' Index 0 of PntFmt adds no %pt switch.
                    If PntFmt.SelectedIndex > 0 Then Txt &= "%pt" & PntFmt.SelectedIndex.ToString
                End If
                If IsValid(CnvFac.Text) Then
                    ' A factor of exactly "1" is left out, and point properties always have "1"
                    ' forced by FldPrp_SelectedIndexChanged.
                    If CnvFac.Text <> "1" Then Txt &= "%ct8[" & CnvFac.Text & "]"
                End If
                Txt &= """"                              '-- Close Format Switch
            Else
                Txt &= " \f """                          '-- Open Format Switch
                ' For text properties the case index is used directly: Upper gives %tc1 through
                ' Title giving %tc4, since "(none)" at index 0 never reaches here.
                Txt &= "%tc" & FldFmt.SelectedIndex.ToString
                Txt &= """"                              '-- Close Format Switch
            End If

        End If
        Txt &= ">%"
        ExpTxt.Text = Txt
    End Sub

    Private Sub ExpUpd_Event(sender As Object, e As EventArgs) Handles PreStr.Validated, SufStr.Validated, PntFmt.SelectedIndexChanged, FldDec.SelectedIndexChanged
        ExpressionUpdate()
    End Sub

    Private Sub FldIns_Click(sender As Object, e As EventArgs) Handles FldIns.Click
        ExpressionUpdate()
        ' The expression goes in through the clipboard so it lands at the template's caret or
        ' replaces its selection. Clearing afterwards also discards whatever the user had copied
        ' before.
        Clipboard.SetText(ExpTxt.Text)
        TplTxt.Paste()
        TplTxt.Focus()
        Clipboard.Clear()
    End Sub

    ''' <summary>
    ''' Rebuilds the format list for the chosen property's kind and enables only the controls that
    ''' apply to it. Setting FldFmt.Text can select a list item and so trigger
    ''' FldFmt_SelectedIndexChanged, which refills FldDec.
    ''' </summary>
    Private Sub FldPrp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FldPrp.SelectedIndexChanged
        FldFmt.Items.Clear()
        PntLbl.Visible = False
        PntFmt.Visible = False
        If NumLst.Contains(FldPrp.Text) Or PntLst.Contains(FldPrp.Text) Then
            FldFmt.Items.Add("(none)")
            FldFmt.Items.Add("Current")
            FldFmt.Items.Add("Decimal")
            FldFmt.Items.Add("Architectural")
            FldFmt.Items.Add("Engineering")
            FldFmt.Items.Add("Fractional")
            FldFmt.Items.Add("Scientific")
            FldFmt.Text = "Current"
            FldDec.Enabled = True
            CnvFac.Enabled = True
            PreStr.Enabled = True
            SufStr.Enabled = True
            If PntLst.Contains(FldPrp.Text) Then
                ' Conversion is pinned to 1 for points, so no %ct8 switch is ever emitted for
                ' them.
                CnvFac.Text = "1"
                CnvFac.Enabled = False
                PntLbl.Visible = True
                PntFmt.Visible = True
            End If
        Else
            FldFmt.Items.Add("(none)")
            FldFmt.Items.Add("Upper")
            FldFmt.Items.Add("Lower")
            FldFmt.Items.Add("Sentence")
            FldFmt.Items.Add("Title")
            FldFmt.Text = "(none)"
            FldDec.Enabled = False
            CnvFac.Enabled = False
            PreStr.Enabled = False
            SufStr.Enabled = False
        End If
        ExpressionUpdate()

    End Sub

    Private Sub FldFmt_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FldFmt.SelectedIndexChanged
        FldDec.Items.Clear()
        ' For text properties FldDec stays empty, matching its disabled state.
        If NumLst.Contains(FldPrp.Text) Or PntLst.Contains(FldPrp.Text) Then
            FldDec.Items.Add("Current")
            FldDec.Items.AddRange(New String() {"0", "0.0", "0.00", "0.000", "0.0000", "0.00000", "0.000000", "0.0000000", "0.00000000"})
            FldDec.Text = "Current"
        End If
        ExpressionUpdate()
    End Sub

    ''' <summary>
    ''' Saves the eight control values under ObjKey so the next load restores the same setup.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RegPutValue("ZalvaVio", ObjKey, "TplTxt", TplTxt.Text)
        RegPutValue("ZalvaVio", ObjKey, "FldPrp", FldPrp.Text)
        RegPutValue("ZalvaVio", ObjKey, "FldFmt", FldFmt.Text)
        RegPutValue("ZalvaVio", ObjKey, "FldDec", FldDec.Text)
        RegPutValue("ZalvaVio", ObjKey, "CnvFac", CnvFac.Text)
        RegPutValue("ZalvaVio", ObjKey, "PreStr", PreStr.Text)
        RegPutValue("ZalvaVio", ObjKey, "SufStr", SufStr.Text)
        RegPutValue("ZalvaVio", ObjKey, "PntFmt", PntFmt.Text)
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(CType(Me, Control), AppUseBlu)
        TplTxt.Text = RegGetValue("ZalvaVio", ObjKey, "TplTxt", "")
        ' FldPrp is restored before FldFmt and FldDec because its change handler repopulates and
        ' resets those lists. The later assignments then reapply the saved choices.
        FldPrp.Text = RegGetValue("ZalvaVio", ObjKey, "FldPrp", "Area")
        FldFmt.Text = RegGetValue("ZalvaVio", ObjKey, "FldFmt", "Decimal")
        FldDec.Text = RegGetValue("ZalvaVio", ObjKey, "FldDec", "Current")
        CnvFac.Text = RegGetValue("ZalvaVio", ObjKey, "CnvFac", "1")
        PreStr.Text = RegGetValue("ZalvaVio", ObjKey, "PreStr", "")
        SufStr.Text = RegGetValue("ZalvaVio", ObjKey, "SufStr", "")
        PntFmt.Text = RegGetValue("ZalvaVio", ObjKey, "PntFmt", "X,Y,Z")
    End Sub

    ''' <summary>
    ''' The form is hidden during the pick and reshown afterwards. A cancelled selection keeps the
    ''' previous OidCol and its count.
    ''' </summary>
    Private Sub ObjSel_Click(sender As Object, e As EventArgs) Handles ObjSel.Click
        Me.Hide()
        Dim Psr As PromptSelectionResult = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor.GetSelection()
        If Psr.Status = PromptStatus.OK Then
            Dim Oids As ObjectId() = Psr.Value.GetObjectIds()
            OidCol = New List(Of ObjectId)(Oids)
            TypLst.Items.Clear()
            Using Tx As Transaction = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction()
                ProgressInit(ActEdt(), "Evaluating: ", OidCol.Count)
                For Each Oid As ObjectId In OidCol
                    Using Ent As Entity = CType(Tx.GetObject(Oid, OpenMode.ForRead, False), Entity)
                        Dim Typ As String = Ent.GetType.Name
                        ' TypLst shows each distinct entity class name once, however many objects
                        ' share it.
                        If TypLst.Items.Contains(Typ) = False Then TypLst.Items.Add(Typ)
                    End Using
                    ProgressBump(ActEdt())
                Next
                ProgressStop(ActEdt())
            End Using
        End If
        ObjRes.Text = "(" & Format(OidCol.Count, "") & ") Objects Selected"
        ' Accept is enabled only while the selection is non-empty. The Create path also re-checks
        ' this count before building labels.
        Accept.Enabled = (OidCol.Count > 0)
        MyBase.Show()
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub TbrNew_Click(sender As Object, e As EventArgs) Handles TbrNew.Click
        TplTxt.Text = ""
        TplTxt.Focus()
    End Sub

    Private Sub TbrOpn_Click(sender As Object, e As EventArgs) Handles TbrOpn.Click
        Using OpnDlg As New OpenFileDialog With {.Filter = "Text Files (*.txt)|*.txt", .Title = "Select Text File"}
            If OpnDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' The template is loaded as plain text, replacing the current contents without
                ' confirmation.
                TplTxt.Text = System.IO.File.ReadAllText(OpnDlg.FileName)
            End If
        End Using
    End Sub

    Private Sub TbrSav_Click(sender As Object, e As EventArgs) Handles TbrSav.Click
        Using SavDlg As New SaveFileDialog With {.Filter = "Text Files (*.txt)|*.txt", .Title = "Select Text File"}
            If SavDlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                System.IO.File.WriteAllText(SavDlg.FileName, TplTxt.Text)
            End If
        End Using
    End Sub

    Private Sub TabCon_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabCon.SelectedIndexChanged
        ' Inserting a field is meaningful only on the Create tab; the update path takes its
        ' expression from ExpTxt instead.
        FldIns.Enabled = TabCon.SelectedTab.Text.StartsWith("Create")
    End Sub
End Class
