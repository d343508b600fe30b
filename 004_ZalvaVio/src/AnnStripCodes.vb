' Lets the user pick dimensions and MText in the drawing, then removes the formatting codes chosen
' by checkboxes from each MText's text. ObjSel_Click fills HndCol with MText handles, taking a
' dimension's own MText where it has one, and only then enables Accept. Accept_Click turns the
' checkboxes into a bit mask, strips each text with it and writes the text back while a progress
' meter runs.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime

Imports Microsoft.VisualBasic.Strings
Imports DotNetSupp
Imports DotNetSupp.GenRichTextBox

Public Class AnnStripCodes
    ' *********************************************************************************
    ' *** VARIABLE DECLARATION ********************************************************
    ' *********************************************************************************
    ' ** Local, Form **
    Private HndCol As New List(Of Long)
    ''' <summary>
    ''' Key passed to ShowHelp to choose the help topic.
    ''' </summary>
    Private ObjKey As String = "AnnStrCod"

    ' *************************************************************************************
    ' *************************************************************************************
    ' *************************************************************************************
    ' *** EVENTS, Form, Control.Click, etc. ***********************************************
    ' *************************************************************************************
    ' *************************************************************************************
    ' *************************************************************************************
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        Dim MtxDsX As GenTypeDef.DsMtextX
        Dim SelHnd As Long
        Dim HexSty As Short

        ' With nothing collected, a message is shown and the form stays open.
        If HndCol.Count > 0 Then
            ' Each checkbox adds its own power of two, so HexSty is a bit mask. For example,
            ' TabCod plus ColCod gives 1 + 4 = 5, and all fourteen give 16383, which fits in a
            ' Short.
            HexSty = 0
            If TabCod.Checked = True Then HexSty = HexSty + 1
            If HgtCod.Checked = True Then HexSty = HexSty + 2
            If ColCod.Checked = True Then HexSty = HexSty + 4
            If FntCod.Checked = True Then HexSty = HexSty + 8
            If UndCod.Checked = True Then HexSty = HexSty + 16
            If OvrCod.Checked = True Then HexSty = HexSty + 32
            If OblCod.Checked = True Then HexSty = HexSty + 64
            If TrkCod.Checked = True Then HexSty = HexSty + 128
            If WidCod.Checked = True Then HexSty = HexSty + 256
            If ParCod.Checked = True Then HexSty = HexSty + 512
            If NonBrk.Checked = True Then HexSty = HexSty + 1024
            If LinFed.Checked = True Then HexSty = HexSty + 2048
            If AliVal.Checked = True Then HexSty = HexSty + 4096
            If StaCod.Checked = True Then HexSty = HexSty + 8192

            ' One structure is reused for every handle and is overwritten by each successful read.
            MtxDsX = New GenTypeDef.DsMtextX
            SupExtEditor.ProgressInit(SupExtEditor.ActEdt, "Processing: ", HndCol.Count)
            For Each SelHnd In HndCol
                ' Handles that cannot be read are skipped, but the progress meter is still bumped,
                ' so it always reaches HndCol.Count.
                If GenOther.MtextGetX(SelHnd, MtxDsX) Then
                    MtxDsX.Text = DotNetSupp.GenRichTextBox.StripMtext(MtxDsX.Text, HexSty)
                    GenOther.MtextUpdateX(SelHnd, MtxDsX, True)
                End If
                SupExtEditor.ProgressBump(SupExtEditor.ActEdt)
            Next SelHnd
            SupExtEditor.ProgressStop(SupExtEditor.ActEdt)
            Me.Close()
        Else
            MsgBox("No Objects Selected !", MsgBoxStyle.Exclamation, Me.Text)
        End If
    End Sub
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        Call SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub
    Private Sub ObjSel_Click(sender As Object, e As EventArgs) Handles ObjSel.Click
        Dim SagType(0) As Short
        Dim SagValu(0) As String
        Dim SelHnd, MtxHnd As Long
        Dim SelHnLs As List(Of Long)

        ' The form is hidden so the user can pick in the drawing, and it is shown again at the
        ' end.
        Me.Hide()
        ' Filter on entity type (group code 0), so only dimensions and MText can be picked.
        SagType(0) = 0
        SagValu(0) = "DIMENSION,MTEXT"
        SelHnLs = AcdApp.PmtGetSelection("DS> Select Dimensions, Mtext ...", SagType, SagValu)
        ' An empty selection leaves the previous list, label and Accept state as they were.
        If SelHnLs.Count > 0 Then
            HndCol.Clear()
            ' Counts picked objects, which can exceed HndCol.Count when a dimension yields no
            ' MText.
            ObjRes.Text = "(" & Format(SelHnLs.Count, "") & ") Objects Selected"
            For Each SelHnd In SelHnLs
                If GenOther.ObjTypeX(SelHnd) = "MText" Then
                    HndCol.Add(SelHnd)
                Else
                    MtxHnd = GenOther.DimGetMtextX(SelHnd)
                    ' A result of -1 means the dimension has no MText, so nothing is added.
                    If MtxHnd > -1 Then HndCol.Add(MtxHnd)
                End If
            Next SelHnd
            Accept.Enabled = True
        End If
        Me.Show()
    End Sub


End Class
