Imports Teigha.DatabaseServices
Imports Teigha.LayerManager
Imports Bricscad.ApplicationServices

''' <summary>
''' Lists the layer filters saved in a chosen drawing file and copies the selected ones into the
''' active drawing.
''' </summary>
Public Class DwgImpFilter
    ''' <summary>
    ''' Key passed to the help lookup for this tool.
    ''' </summary>
    Dim ObjKey As String = "DwgImpFlt"
    Dim DatBas As Teigha.DatabaseServices.Database 'the drawing to be imported from
    '******************
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        ' No file picked yet, so there is nothing to copy.
        If DatBas Is Nothing Then
            Me.Close()
            Exit Sub
        End If
        If FltLst.SelectedItems.Count = 0 Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> No Filter Selected!", True)
            Exit Sub
        End If
        Dim SrcTre As LayerFilterTree = DatBas.LayerFilters
        Dim SnyDwg As Database = Application.DocumentManager.MdiActiveDocument.Database
        Dim NewTre As LayerFilterTree = SnyDwg.LayerFilters
        Dim ImpCnt As Integer = 0
        For Each SrcFlt As LayerFilter In SrcTre.Root.NestedFilters
            If Not FltLst.SelectedItems.Contains(SrcFlt.Name) Then Continue For
            ' A filter of the same name in the open drawing is replaced.
            For Idx As Integer = NewTre.Root.NestedFilters.Count - 1 To 0 Step -1
                If String.Equals(NewTre.Root.NestedFilters(Idx).Name, SrcFlt.Name, StringComparison.OrdinalIgnoreCase) Then NewTre.Root.NestedFilters.RemoveAt(Idx)
            Next
            NewTre.Root.NestedFilters.Add(New LayerFilter With {.Name = SrcFlt.Name, .FilterExpression = SrcFlt.FilterExpression})
            ImpCnt += 1
        Next
        SnyDwg.LayerFilters = NewTre
        SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> " & ImpCnt.ToString & " Layer Filter(s) Imported!", True)
        Me.Close()
    End Sub
    '******************
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
    Private Sub DwgImpFilter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The side database belongs to this form, so it is disposed here.
        If Not DatBas Is Nothing Then DatBas.Dispose()
    End Sub
    '******************
    Private Sub FilSel_Click(sender As Object, e As EventArgs) Handles FilSel.Click
        Using FilDia As OpenFileDialog = New OpenFileDialog
            FilDia.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
            FilDia.Title = "Select Drawing File"
            If FilDia.ShowDialog() = Windows.Forms.DialogResult.OK Then ReadFilters(FilDia.FileName)
        End Using
    End Sub
    ''' <summary>Reads the drawing and lists its layer filters.</summary>
    Private Sub ReadFilters(FilNam As String)
        FltLst.Items.Clear()
        FltExp.Text = ""
        PrcFil.Text = FilNam
        If Not DatBas Is Nothing Then DatBas.Dispose()
        DatBas = New Database(False, False)
        DatBas.ReadDwgFile(FilNam, System.IO.FileShare.ReadWrite, False, Nothing)
        For Each Flt As LayerFilter In DatBas.LayerFilters.Root.NestedFilters
            FltLst.Items.Add(Flt.Name)
        Next
        If FltLst.Items.Count = 0 Then SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> No Layer Filters Found In Drawing!", True)
    End Sub
    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), ObjKey)
    End Sub
    Private Sub FltLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FltLst.SelectedIndexChanged
        ' The expression shows only for exactly one selection; none or several show "varies".
        FltExp.Text = "varies"
        If FltLst.SelectedItems.Count = 1 Then
            For Each Flt As LayerFilter In DatBas.LayerFilters.Root.NestedFilters
                If Flt.Name = FltLst.Text Then FltExp.Text = Flt.FilterExpression
            Next
        End If
    End Sub

End Class
