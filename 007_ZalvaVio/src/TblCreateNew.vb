' Windows form for editing a table's cells in the grid PrcGrd and sending the result into the
' drawing. Most button handlers pass PrcGrd to GenDataGrid helpers for row, column, clipboard,
' file and sort work, so the form holds little state beyond the grid and ObjKey. On load it
' applies the theme, fills the style list and resets to an empty three-by-three grid. A drawing
' table can be picked to fill the grid, and making a table passes the title on the grid's Tag.
Imports DotNetSupp
Imports Bricscad.EditorInput
Imports Bricscad.Runtime
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices

Public Class TblCreateNew
#Region "Variables"
    ''' <summary>
    ''' Key passed to ShowHelp to choose this form's help entry.
    ''' </summary>
    Dim ObjKey As String = "TblMakNew"
#End Region

#Region "Constructor"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
#End Region

#Region "Subs"
    ''' <summary>
    ''' Sets the alignment on the column holding the current cell, so every cell in that column
    ''' takes it, not only the selected one.
    ''' </summary>
    Private Sub AliCen_Click(sender As Object, e As EventArgs) Handles AliCen.Click
        PrcGrd.Columns(PrcGrd.CurrentCell.ColumnIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
    End Sub

    Private Sub AliLft_Click(sender As Object, e As EventArgs) Handles AliLft.Click
        PrcGrd.Columns(PrcGrd.CurrentCell.ColumnIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
    End Sub

    Private Sub AliRgt_Click(sender As Object, e As EventArgs) Handles AliRgt.Click
        PrcGrd.Columns(PrcGrd.CurrentCell.ColumnIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub

    Private Sub ColAdd_Click(sender As Object, e As EventArgs) Handles ColAdd.Click
        GenDataGrid.ColumnAdd(PrcGrd)
    End Sub

    Private Sub ColDel_Click(sender As Object, e As EventArgs) Handles ColDel.Click
        GenDataGrid.ColumnDelete(PrcGrd)
    End Sub

    Private Sub ColIns_Click(sender As Object, e As EventArgs) Handles ColIns.Click
        GenDataGrid.ColumnInsert(PrcGrd)
    End Sub

    Private Sub ClpCpy_Click(sender As Object, e As EventArgs) Handles ClpCpy.Click
        GenDataGrid.Copy(PrcGrd)
    End Sub

    Private Sub ClpCut_Click(sender As Object, e As EventArgs) Handles ClpCut.Click
        GenDataGrid.Cut(PrcGrd)
    End Sub

    Private Sub ClpPst_Click(sender As Object, e As EventArgs) Handles ClpPst.Click
        GenDataGrid.Paste(PrcGrd)
    End Sub

    Private Sub FilLod_Click(sender As Object, e As EventArgs) Handles FilLod.Click
        Call GenDataGrid.FileLoad(PrcGrd, "Comma Separated Ascii (*.csv)", "")
    End Sub

    Private Sub FilSav_Click(sender As Object, e As EventArgs) Handles FilSav.Click
        Call GenDataGrid.SendToFile(PrcGrd)
    End Sub

    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        Call ShowHelp(ActEdt, ObjKey)
    End Sub

    ''' <summary>
    ''' Commits the edit as soon as the cell turns dirty, so the new value reaches the grid without
    ''' the user leaving the cell.
    ''' </summary>
    Private Sub PrcGrd_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles PrcGrd.CurrentCellDirtyStateChanged
        If PrcGrd.IsCurrentCellDirty Then PrcGrd.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub RowAdd_Click(sender As Object, e As EventArgs) Handles RowAdd.Click
        GenDataGrid.RowAdd(PrcGrd)
    End Sub

    Private Sub RowDel_Click(sender As Object, e As EventArgs) Handles RowDel.Click
        GenDataGrid.RowDelete(PrcGrd)
    End Sub

    Private Sub RowIns_Click(sender As Object, e As EventArgs) Handles RowIns.Click
        GenDataGrid.RowInsert(PrcGrd)
    End Sub

    ''' <summary>
    ''' Sorts on column 0, whatever cell is current.
    ''' </summary>
    Private Sub SrtAsc_Click(sender As Object, e As EventArgs) Handles SrtAsc.Click
        GenDataGrid.Sort(PrcGrd, 0, "A")
    End Sub

    ''' <summary>
    ''' Descending order comes from an ascending sort on column 0 followed by reversing the rows.
    ''' </summary>
    Private Sub SrtDes_Click(sender As Object, e As EventArgs) Handles SrtDes.Click
        GenDataGrid.Sort(PrcGrd, 0, "A")
        GenDataGrid.Reverse(PrcGrd)
    End Sub

    ''' <summary>
    ''' The reset runs last, after the style list is filled, so the current style can be shown in
    ''' TblSty.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then GenForms.SetDark(CType(Me, Control), AppSupport.AppUseBlu)
        TblSty.Items.AddRange(GenOther.TableStyleListX(False).ToArray)
        ' TblNew_Click does not use its sender or event arguments, so Nothing is passed for both.
        Call TblNew_Click(Nothing, Nothing)
    End Sub

    Private Sub TblMak_Click(sender As Object, e As EventArgs) Handles TblMak.Click
        ' SendToTable receives only the grid, so the title goes with it on the grid's Tag.
        PrcGrd.Tag = TblTit.Text
        SupExtDataGrid.SendToTable(PrcGrd)
    End Sub

    ''' <summary>
    ''' Rows are cleared before columns, and the grid is rebuilt as three added columns and three
    ''' rows. BeginEdit(False) then opens the current cell for typing without selecting its
    ''' contents.
    ''' </summary>
    Private Sub TblNew_Click(sender As Object, e As EventArgs) Handles TblNew.Click
        TblTit.Text = ""
        TblSty.Text = CStr(Bricscad.ApplicationServices.Application.GetSystemVariable("CTABLESTYLE"))
        PrcGrd.Rows.Clear()
        PrcGrd.Columns.Clear()
        GenDataGrid.ColumnAdd(PrcGrd)
        GenDataGrid.ColumnAdd(PrcGrd)
        GenDataGrid.ColumnAdd(PrcGrd)
        PrcGrd.Rows.Add(3)
        PrcGrd.BeginEdit(False)
    End Sub

    Private Sub TblPik_Click(sender As Object, e As EventArgs) Handles TblPik.Click
        Call FormHide(ActEdt, Me, False)
        Dim ObjOpt As New PromptEntityOptions(vbLf & "DS> Select Table:")
        ObjOpt.SetRejectMessage(vbLf & "DS> Selection Error !")
        ' True limits the pick to Table itself, not classes derived from it.
        ObjOpt.AddAllowedClass(GetType(Table), True)
        Dim ObjRes As PromptEntityResult = ActEdt.GetEntity(ObjOpt)
        If ObjRes.Status = PromptStatus.OK Then
            ' The table is opened read-only inside a transaction. Commit ends it, and the drawing
            ' is not changed.
            Using Ta As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim Tbl As Table = CType(ObjRes.ObjectId.GetObject(OpenMode.ForRead), Table)
                Call FillFromTable(PrcGrd, Tbl)
                Call Ta.Commit()
            End Using
        End If
        Call FormShow(ActEdt, Me, False)
    End Sub

    Private Sub TblPrt_Click(sender As Object, e As EventArgs) Handles TblPrt.Click
        SendToBrowser(PrcGrd)
    End Sub

    Private Sub TblSty_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TblSty.SelectedIndexChanged
        ' The title box is enabled only when the chosen style has a title.
        TblTit.Enabled = GenOther.TableStyleHasTitleX(TblSty.Text)
    End Sub
#End Region

End Class
