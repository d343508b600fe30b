' Applies or removes a background mask on annotation objects picked in the drawing: dimensions,
' MText, multileader text and multi-line block attributes. ObjSel_Click stores the picked ids in
' OidLst and fills TagLst with the tags of multi-line attributes found in block references.
' Accept_Click then walks OidLst in one transaction, setting fill, colour and offset per entity
' type from the form's controls, and refreshes fields on the changed attributes after committing.
' Settings are read from the registry on load and written back on closing, and IsInit blocks
' control enabling until loading is done. BakCol text is turned into a numeric colour code kept in
' its Tag, which Accept_Click reads.
Option Explicit On
Option Infer On

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports BAP = Bricscad.ApplicationServices
Imports BAW = Bricscad.Windows
Imports BEI = Bricscad.EditorInput
Imports TAT = Bricscad.ApplicationServices.Application
Imports TCA = Teigha.Colors
Imports TEI = Teigha.DatabaseServices
Imports TGI = Teigha.GraphicsInterface

Public Class AnnBackMask

    ''' <summary>
    ''' Stays True while MainForm_Load sets controls from the registry, so the CheckedChanged
    ''' handlers raised by those assignments do nothing; Load clears it and then calls both handlers
    ''' once itself.
    ''' </summary>
    Private IsInit As Boolean = True
    ''' <summary>
    ''' Ids from the last successful selection; replaced on each OK pick and kept unchanged when
    ''' picking is cancelled.
    ''' </summary>
    Private OidLst As New List(Of ObjectId)
    ''' <summary>
    ''' Registry subkey for this form's settings and the key passed to ShowHelp.
    ''' </summary>
    Private ObjKey As String = "AnnBakMsk"

    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
           Handles Accept.Click
        ' With nothing selected, only a warning is shown and the form stays open.
        If OidLst.Count > 0 Then
            ' Handle values of the attributes that were changed, so their fields can be updated
            ' after the transaction commits.
            Dim SelLst As New List(Of Long)
            ' BakCol.Tag holds the code set by BakCol_TextChanged; it is converted once and shared
            ' by every entity.
            Dim NewCol As TCA.Color : NewCol = GenOther.Value2Color(CLng(BakCol.Tag))
            Using MyTrans As Transaction = TAT.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
                With MyTrans
                    ProgressInit(ActEdt, "Processing: ", OidLst.Count)
                    For Each _id As ObjectId In OidLst
                        Dim MyEnt As Entity = .GetObject(_id, OpenMode.ForWrite, False)
                        ' For block references only multi-line attributes whose tag is selected in
                        ' TagLst are changed; single-line attributes are left as they are.
                        If TypeOf MyEnt Is BlockReference Then
                            Dim MyAttCol As AttributeCollection = CType(MyEnt, BlockReference).AttributeCollection
                            For Each _aid As ObjectId In MyAttCol
                                If Not _aid.IsErased Then
                                    Dim MyAtt As AttributeReference = CType(_aid.GetObject(OpenMode.ForWrite), AttributeReference)
                                    If MyAtt.IsMTextAttribute Then
                                        If TagLst.SelectedItems.Contains(MyAtt.Tag) Then
                                            ' The attribute's MText is edited as a separate object
                                            ' and assigned back below so the attribute takes the
                                            ' new background settings.
                                            Dim myTemp As Object = MyAtt.MTextAttribute
                                            If BakMsk.Checked = True Then
                                                Dim DoIt As Boolean = True
                                                ' Empty attribute text with IgnBlk checked leaves
                                                ' the mask as it is; clearing the mask is applied
                                                ' whatever the text.
                                                If MyAtt.TextString.Length = 0 Then
                                                    If IgnBlk.Checked = True Then
                                                        DoIt = False
                                                    End If
                                                End If
                                                If DoIt = True Then
                                                    myTemp.BackgroundFill = True
                                                    myTemp.BackgroundFillColor = NewCol
                                                    ' OfsFac text is converted with CDbl; text that
                                                    ' cannot convert raises an exception before Commit,
                                                    ' so no change in the transaction is kept.
                                                    myTemp.BackgroundScaleFactor = CDbl(OfsFac.Text)
                                                    myTemp.UseBackgroundColor = UseBak.Checked
                                                End If
                                            Else
                                                myTemp.BackgroundFill = False
                                            End If
                                            MyAtt.MTextAttribute = myTemp
                                            ' For an attribute holding a field, the code from the
                                            ' TEXT entry of its ACAD_FIELD dictionary is wrapped
                                            ' in %< >%, written to both field and attribute text,
                                            ' and evaluated so the attribute shows the field value
                                            ' again.
                                            If MyAtt.HasFields Then
                                                Dim MyDicBas As DBDictionary = .GetObject(MyAtt.ExtensionDictionary, OpenMode.ForRead)
                                                Dim MyDicFld As DBDictionary = .GetObject(MyDicBas.GetAt("ACAD_FIELD"), OpenMode.ForRead)
                                                Dim MyFld As Field = .GetObject(MyDicFld.GetAt("TEXT"), OpenMode.ForWrite)
                                                Dim myText As String = MyFld.GetFieldCode
                                                MyFld.SetFieldCode("%<" & myText & ">%")
                                                MyAtt.TextString = ("%<" & myText & ">%")
                                                MyFld.Evaluate()
                                            End If

                                            ' Recorded for ObjFieldUpdateX, which runs only after
                                            ' the commit.
                                            SelLst.Add(MyAtt.ObjectId.Handle.Value)
                                        End If
                                    End If
                                End If
                            Next
                        ElseIf TypeOf MyEnt Is Dimension Then
                            Dim Dim_Ent As Dimension = CType(MyEnt, Dimension)
                            With Dim_Ent
                                ' Dimension fill uses DIMTFILL values: 0 off, 1 drawing background
                                ' colour, 2 the colour in Dimtfillclr. The offset factor is not
                                ' applied to dimensions.
                                If BakMsk.Checked = True Then
                                    If UseBak.Checked = True Then
                                        .Dimtfill = 1
                                    Else
                                        .Dimtfill = 2
                                        .Dimtfillclr = NewCol
                                    End If
                                Else
                                    .Dimtfill = 0
                                End If

                            End With
                        ElseIf TypeOf MyEnt Is MText Then
                            Dim Mtext_Ent As MText = CType(MyEnt, MText)
                            With Mtext_Ent
                                If BakMsk.Checked = True Then
                                    .BackgroundFill = True
                                    .BackgroundFillColor = NewCol
                                    .BackgroundScaleFactor = CDbl(OfsFac.Text)
                                    .UseBackgroundColor = UseBak.Checked
                                Else
                                    .BackgroundFill = False
                                End If
                            End With
                        ElseIf TypeOf MyEnt Is MLeader Then
                            Dim Leader_Ent As MLeader = CType(MyEnt, MLeader)
                            With Leader_Ent
                                ' Multileaders without MText content are skipped; otherwise the
                                ' MText is edited and assigned back to the leader.
                                Dim myTemp As MText = Leader_Ent.MText
                                If myTemp IsNot Nothing Then
                                If BakMsk.Checked = True Then
                                    myTemp.BackgroundFill = True
                                    myTemp.BackgroundFillColor = NewCol
                                    myTemp.BackgroundScaleFactor = CDbl(OfsFac.Text)
                                    myTemp.UseBackgroundColor = UseBak.Checked
                                Else
                                    myTemp.BackgroundFill = False
                                End If
                                Leader_Ent.MText = myTemp
                                End If
                            End With
                        End If
                        ' The progress count advances once per selected object, not per attribute.
                        ProgressBump(ActEdt)
                    Next
                    ProgressStop(ActEdt)
                    MyTrans.Commit()
                End With
            End Using
            ' Field updates and the regen run only when at least one attribute changed; the form
            ' closes either way.
            If SelLst.Count > 0 Then
                For Each Itm As Long In SelLst
                    ObjFieldUpdateX(Itm)
                Next
                ActEdt.Regen()
            End If
            Me.Close()
        Else
            MsgBox("No Objects Selected !", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub

    Private Sub BakCol_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BakCol.TextChanged
        ' A plain number is taken as a colour index and stored negated, e.g. text "7" gives Tag
        ' "-7"; anything else, such as "255,0,0", goes through String2Index.
        If Not BakCol.Text.Contains(",") AndAlso IsNumeric(BakCol.Text) Then
            BakCol.Tag = Format(-CInt(BakCol.Text), "0")
        Else
            BakCol.Tag = String2Index(BakCol.Text)
        End If
        ' The swatch colour is also kept in BakSwt.Tag so it can be restored when the colour
        ' controls are enabled again.
        BakSwt.BackColor = GenOther.Value2System(CLng(BakCol.Tag))
        BakSwt.Tag = BakSwt.BackColor
    End Sub

    Private Sub BakMsk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BakMsk.CheckedChanged
        If Not IsInit Then
            OfsFac.Enabled = BakMsk.Checked
            UseBak.Enabled = BakMsk.Checked
            BakCol.Enabled = BakMsk.Checked
            BakSwt.Enabled = BakMsk.Checked
            BakSel.Enabled = BakMsk.Checked
            ' A disabled swatch shows the form's background colour instead of the chosen colour.
            BakSwt.BackColor = CType(IIf(BakMsk.Checked = True, BakSwt.Tag, Me.BackColor), System.Drawing.Color)
            ' Re-applies the UseBak rules, because the colour controls depend on both check boxes.
            UseBak_CheckedChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub BakSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BakSel.Click
        Dim MyDlg As New BAW.ColorDialog
        Dim NewCol As String = ""
        ' An index colour gives its number and a true colour gives "R,G,B"; writing BakCol.Text
        ' raises TextChanged, which updates the Tag and the swatch.
        MyDlg.SetDialogTabs(Bricscad.Windows.ColorDialog.ColorTabs.IndexTab + _
                            Bricscad.Windows.ColorDialog.ColorTabs.TrueColorTab)
        If MyDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If MyDlg.Color.ColorMethod = TCA.ColorMethod.ByAci Then
                NewCol = MyDlg.Color.ColorIndex.ToString
            Else
                NewCol = MyDlg.Color.Red.ToString & "," & MyDlg.Color.Green.ToString & "," & MyDlg.Color.Blue.ToString
            End If
            BakCol.Text = NewCol
        End If
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs on every close, whether through Accept, Cancel or the window frame, so the current
        ' settings are always saved.
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BakMsk", BakMsk.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "OfsFac", OfsFac.Text)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "UseBak", UseBak.Checked)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "BakCol", BakCol.Text)
        DotNetSupp.GenRegistry.RegPutValue("ZalvaVio", ObjKey, "IgnBlk", IgnBlk.Checked)
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        If DarkTheme(ActEdt) = True Then
            DotNetSupp.GenForms.SetDark(Me, AppUseBlu)
        End If
        ' Defaults when nothing is stored: mask on, offset 1.2, background colour used, colour 1,
        ' empty attributes not ignored.
        BakMsk.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BakMsk", True))
        OfsFac.Text = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "OfsFac", "1.2"), String)
        UseBak.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "UseBak", True))
        BakCol.Text = CType(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "BakCol", "1"), String)
        IgnBlk.Checked = CBool(DotNetSupp.GenRegistry.RegGetValue("ZalvaVio", ObjKey, "IgnBlk", False))
        ' Cleared only after all controls are loaded, then both handlers are called once to set
        ' enabling and swatch colour.
        IsInit = False
        BakMsk_CheckedChanged(Nothing, Nothing)
        UseBak_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub ObjSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObjSel.Click
        ' The form is hidden so the user can pick objects in the drawing.
        FormHide(ActEdt, Me, False)
        Dim fTyp(0) As TypedValue
        ' The DXF start filter limits picking to these entity names; INSERT selects block
        ' references.
        Dim fTxt As String = "DIMENSION,INSERT,MTEXT,MULTILEADER"
        fTyp.SetValue(New TypedValue(DxfCode.Start, fTxt), 0)
        Dim sFtr As New BEI.SelectionFilter(fTyp)
        Dim SelRes As BEI.PromptSelectionResult = TAT.DocumentManager.MdiActiveDocument.Editor.GetSelection(sFtr)
        If SelRes.Status = BEI.PromptStatus.OK Then
            TagLst.Items.Clear()
            Dim Cnt As Integer = 0
            ' Every picked object goes into OidLst, but only block references add tags to TagLst.
            OidLst = New List(Of ObjectId)(SelRes.Value.GetObjectIds)
            Using MyTrans As Transaction = ActDbs().TransactionManager.StartTransaction
                ProgressInit(ActEdt, "Evaluating: ", OidLst.Count)
                For Each _id As ObjectId In OidLst
                    Dim MyEnt As Entity = _id.GetObject(OpenMode.ForRead, False)
                    If TypeOf MyEnt Is BlockReference Then
                        Dim MyAttCol As AttributeCollection = CType(MyEnt, BlockReference).AttributeCollection
                        For Each _aid As ObjectId In MyAttCol
                            If Not _aid.IsErased Then
                                Dim MyAtt As AttributeReference = CType(_aid.GetObject(OpenMode.ForWrite), AttributeReference)
                                If MyAtt.IsMTextAttribute Then
                                    ' Each tag is listed once even when many blocks share it.
                                    If Not TagLst.Items.Contains(MyAtt.Tag) Then
                                        TagLst.Items.Add(MyAtt.Tag)
                                    End If
                                Else 'Standard
                                    ' Counts single-line attributes, which are reported after the
                                    ' scan because they cannot be masked.
                                    Cnt += 1
                                End If
                            End If
                        Next
                    End If
                    ProgressBump(ActEdt)
                Next
                ProgressStop(ActEdt)
            End Using
            If TagLst.Items.Count > 0 Then
                ' All found tags are selected by default.
                TagSel_Click(Nothing, Nothing)
            End If
            If Cnt > 0 Then
                EchoString(ActEdt, "DS> Total of (" & CStr(Cnt) & ") standard attributes skipped.", True)
                EchoString(ActEdt, "DS> Only multi-line attributes allow masking to be applied.", True)
            End If
        End If
        ' Shows the OidLst count, which is the previous selection if picking was cancelled.
        ObjRes.Text = "(" & Format(OidLst.Count, "") & ") Objects Selected"
        Accept.Enabled = OidLst.Count > 0
        FormShow(ActEdt, Me, False)
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub TagClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagClr.Click
        DotNetSupp.GenForms.SelectNone(Me.TagLst)
    End Sub

    Private Sub TagSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagSel.Click
        DotNetSupp.GenForms.SelectAll(Me.TagLst)
    End Sub

    Private Sub UseBak_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseBak.CheckedChanged
        If Not IsInit Then
            ' Colour controls are enabled only when masking is on and the drawing background
            ' colour is not used.
            BakCol.Enabled = BakMsk.Checked AndAlso Not UseBak.Checked
            BakSwt.Enabled = BakMsk.Checked AndAlso Not UseBak.Checked
            BakSel.Enabled = BakMsk.Checked AndAlso Not UseBak.Checked
            BakSwt.BackColor = CType(IIf(BakMsk.Checked AndAlso UseBak.Checked = False, BakSwt.Tag, Me.BackColor), System.Drawing.Color)
        End If
    End Sub

End Class
