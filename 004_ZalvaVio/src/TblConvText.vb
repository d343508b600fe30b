' A dialog that turns a selection of drawing text into a table. The user picks either a
' rectangular array of TEXT/MTEXT or the lines and polylines around them, and the picked ids go to
' Array2Table to build the working grid. Accept, which stays disabled until a grid exists, stamps
' the title on the grid and hands it to SendToTable. The checkbox states are read from the
' registry on load and written back on close.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports DotNetSupp


Public Class TblConvText
    '
    '** Globals
    Dim WrkGrd As DataGridView = Nothing
    ''' <summary>
    ''' Key used to open this form's help topic.
    ''' </summary>
    Private ObjKey As String = "TblCnvTxt"
    '
    ' AcceptP_Clicks
    Private Sub Accept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Accept.Click
        ' The title travels to SendToTable in the grid's Tag.
        WrkGrd.Tag = TblTit.Text
        SendToTable(WrkGrd)
        WrkGrd = Nothing
        Close()
    End Sub
    ' Help_Click
    Private Sub Help_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
    End Sub
    '
    ' Formclosing - save settings to registry
    Private Sub TblConvText_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' These values are read back by MainForm_Load the next time the form opens.
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "AddRet", AddRet.Checked)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "MthFre", MthFre.Checked)
        GenRegistry.RegPutValue("ZalvaVio", "AppGenSet", "MthLin", MthLin.Checked)

    End Sub
    '
    ' MainForm_Load
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        '
        If DarkTheme(ActEdt()) Then
            SetDark(Me, AppUseBlu)
        End If
        '
        ' Read Current Registry Values
        AddRet.Checked = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "AddRet", False)
        MthFre.Checked = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "MthFre", False)
        ' With nothing stored yet, the form opens in linework mode.
        MthLin.Checked = GenRegistry.RegGetValue("ZalvaVio", "AppGenSet", "MthLin", True)
        ' Accept_Click uses WrkGrd directly, so it stays off until a selection produces a grid.
        Accept.Enabled = False
    End Sub
    '
    ' Object Selection
    Private Sub ObjSel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ObjSel.Click
        '
        '** Hide form
        ActEdt.FormHide(Me, False)
        '
        '** Var
        Dim NoClose As Boolean = False
        '
        '** Select Freetext
        If MthFre.Checked Then
            '
            '** Set selection filter
            Dim StrArr As New List(Of TypedValue)
            ' DxfCode.Start takes a comma-separated list of entity types, so only TEXT and MTEXT
            ' can be picked.
            StrArr.Add(New TypedValue(DxfCode.Start, "TEXT,MTEXT"))
            ActEdt.EchoString("DS> Select a Rectangular Array of Text/Mtext ...", True)
            Dim DwgSSF As SelectionFilter = New SelectionFilter(StrArr.ToArray())
            Dim ObjSRE As PromptSelectionResult = ActEdt.GetSelection(DwgSSF)
            ' On cancel, WrkGrd keeps any earlier result, so the label and Accept keep their
            ' earlier state.
            If ObjSRE.Status = PromptStatus.OK Then
                '
                '** Create result
                Using dwgtrans As Transaction = ActDbs.TransactionManager.StartTransaction()
                    ' The False flag marks free text, against True in the linework branch below.
                    WrkGrd = Array2Table(New List(Of ObjectId)(ObjSRE.Value.GetObjectIds), False, AddRet.Checked)
                    dwgtrans.Commit()
                End Using
                '
            End If
            '
            '** Select Linework
        Else
            ' Only MthFre is tested, so every other checkbox state falls through to this branch.
            Dim StrArr As New List(Of TypedValue)
            StrArr.Add(New TypedValue(DxfCode.Start, "LINE,LWPOLYLINE"))
            ActEdt.EchoString("DS> Select Linear Objects Surrounding Text/Mtext ...", True)
            Dim DwgSSF As SelectionFilter = New SelectionFilter(StrArr.ToArray())
            Dim ObjSRE As PromptSelectionResult = ActEdt.GetSelection(DwgSSF)
            If ObjSRE.Status = PromptStatus.OK Then
                '
                '** Create result
                Using dwgtrans As Transaction = ActDbs.TransactionManager.StartTransaction()
                    WrkGrd = Array2Table(New List(Of ObjectId)(ObjSRE.Value.GetObjectIds), True, AddRet.Checked)
                    dwgtrans.Commit()
                End Using
                '
            End If
        End If
        '
        '** Label
        If WrkGrd IsNot Nothing Then
            ' Each count is shown plus one, so a grid with RowCount 3 and ColumnCount 2 reads "(4)
            ' Rows x (3) Columns Selected".
            ObjRes.Text = "(" & WrkGrd.RowCount + 1 & ") Rows x (" & WrkGrd.ColumnCount + 1 & ") Columns Selected"
            Accept.Enabled = True
        End If
        '
        '** show form
        ActEdt.FormShow(Me, False)
        '
    End Sub


End Class
