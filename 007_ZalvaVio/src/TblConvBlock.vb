' A form that turns selected block inserts into a table, one row per insert and one column per
' attribute tag. Loading fills the block and table-style lists. Picking a block name resets the
' selection. Selecting inserts collects their handles and enables Accept. Accept builds a
' DataGridView from those handles, optionally ordered top to bottom, passes it to SendToTable and
' closes.
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.Colors
Imports Teigha.Geometry
Imports Teigha.Runtime

Imports DotNetSupp.GenForms
Imports ZalvaVio.Acd
Imports ZalvaVio.Generic
Imports ZalvaVio.GenOther
Imports ZalvaVio.GenTypeDef

Public Class TblConvBlock
    ''' <summary>
    ''' Handles of the selected inserts; it is empty until a selection is made, and it is cleared
    ''' whenever the block name changes.
    ''' </summary>
    Dim HndCol As New List(Of Long)
    Dim ObjKey As String = "TblCnvAtt"

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        Dim DsX As DsInsertX = Nothing
        Dim Catt As New Dictionary(Of String, String)

        If SrtSet.Checked Then 'Sort on Y coordinate
            Dim YIns As New List(Of KeyValuePair(Of Double, Long))
            For Each hnd As Long In HndCol
                InsertGetX(hnd, DsX, Nothing)
                YIns.Add(New KeyValuePair(Of Double, Long)(DsX.InsPnt.Y, hnd))
            Next
            ' Sorting ascending and then reversing puts the highest Y first. For example, Y values
            ' 5, 20 and 12 give rows in the order 20, 12, 5.
            YIns = YIns.OrderBy(Function(k) k.Key).ToList()
            HndCol.Clear()
            For Each hnd As KeyValuePair(Of Double, Long) In YIns
                HndCol.Add(hnd.Value)
            Next
            HndCol.Reverse()
        End If

        Dim NewTbl As New DataGridView()
        ' Without the placeholder new row, RowCount - 1 below always points at the row that was
        ' just added.
        NewTbl.AllowUserToAddRows = False

        NewTbl.ColumnHeadersVisible = TopHdr.Checked
        Dim AttTag As List(Of String) = BlockAttrTagsX(BlkFlt.Text)
        For Each sTag As String In AttTag
            NewTbl.Columns.Add("_" & sTag.ToUpper, sTag)
        Next

        For Each hnd As Long In HndCol
            InsertGetX(hnd, DsX, Catt)
            NewTbl.Rows.Add()

            For Each att As KeyValuePair(Of String, String) In Catt
                If NewTbl.Columns.Contains("_" & att.Key.ToUpper) Then
                    NewTbl.Item("_" & att.Key.ToUpper, NewTbl.RowCount - 1).Value = att.Value
                End If
            Next
        Next
        ' The title travels to SendToTable in the grid's Tag.
        NewTbl.Tag = TblTit.Text

        SendToTable(NewTbl)

        Me.Close()
    End Sub

    Private Sub BlkFlt_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BlkFlt.SelectedIndexChanged
        TblTit.Text = BlkFlt.Text & " Table"
        ' The old handles belong to the previous block name, so Accept waits for a new selection.
        HndCol = New List(Of Long)
        Accept.Enabled = False
    End Sub

    Private Sub BlkSel_Click(sender As Object, e As EventArgs) Handles BlkSel.Click

        Dim FTyp(2) As Short
        Dim FDat(2) As String

        FTyp(0) = 0 : FDat(0) = "INSERT"
        FTyp(1) = 2 : FDat(1) = BlkFlt.Text
        ' The DXF filter keeps INSERT entities of the chosen block whose attributes-follow flag,
        ' group 66, is 1.
        FTyp(2) = 66 : FDat(2) = 1
        HndCol = AcdApp.PmtGetSelection("DS> Select [" & BlkFlt.Text & "] Inserts ...",
                    FTyp, FDat)

        BlkRes.Text = "(" & HndCol.Count.ToString & ") Inserts Selected"
        If HndCol.Count > 0 Then Accept.Enabled = True

    End Sub

    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(CType(Me, Control), AppUseBlu)

        BlkFlt.Items.AddRange(BlockListX(False, True).ToArray)
        If BlkFlt.Items.Count > 0 Then BlkFlt.SelectedIndex = 0
        TblSty.Items.AddRange(TableStyleListX(False).ToArray)
        TblSty.Text = CStr(Bricscad.ApplicationServices.Application.GetSystemVariable("CTABLESTYLE"))
        Accept.Enabled = False

    End Sub
End Class
