''' <summary>
''' Lists the bearing and distance of every segment of a polyline the user picks in the drawing, one
''' row per segment in a two-column grid. The select button hides the form, prompts for a polyline,
''' reads its vertices and fills the grid, then shows the form again. The remaining toolbar handlers
''' each pass the same grid to a helper that copies or exports it, so they act on whatever the last
''' pick produced.
''' </summary>
Public Class PolyMetsBnds
    Dim ObjKey As String = "PlnMetBnd" ' used to call help

    Private Sub MainForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The dark theme is applied only when the active editor reports one.
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then DotNetSupp.GenForms.SetDark(Me, AppSupport.AppUseBlu)
        ResGrd.Columns.Add("", "Bearing")
        ResGrd.Columns.Add("", "Distance")
        ResGrd.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ResGrd.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The bearing column sizes to its contents and the distance column takes the remaining
        ' width.
        ResGrd.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        ResGrd.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ResGrd.AllowUserToAddRows = False
        ResGrd.AllowUserToDeleteRows = False
        ResGrd.AllowUserToResizeRows = False
        ResGrd.DefaultCellStyle.Font = New Font("Tahoma", 8.25)
        ResGrd.MultiSelect = False
        ResGrd.RowHeadersVisible = False
        ResGrd.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Cancel.Focus()
    End Sub

    Private Sub SelPol_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles SelPol.Click
        Dim Ent As Long = Nothing : Dim PrnPnt As String = Nothing : Dim Msg As String = Nothing
        Dim I As Integer = Nothing
        Dim XYZ As New GenTypeDef.PointXYZ

        ' The form is hidden so the drawing is free for the pick, and it is shown again at the end
        ' whether or not anything was selected.
        Me.Hide()
        Ent = 0

        PrnPnt = "DS> Select 3DPolyline: "
        Msg = ""
        ' The grid is cleared only after a successful pick, so a cancelled prompt keeps the
        ' earlier results.
        If AcdApp.PmtGetObject(PrnPnt, Ent, XYZ, "POLYLINE,LWPOLYLINE", Msg) Then
            ResGrd.Rows.Clear()
            Dim PolyMets As New GenTypeDef.DsPolylineX
            Dim Bearing As String
            Dim Dist As String
            GenOther.PolyGetX(Ent, PolyMets)
            With PolyMets
                ' Cnt is the last vertex index, so the loop pairs each vertex with the next. With
                ' four vertices Cnt is 3, giving rows 0–1, 1–2 and 2–3.
                Dim Cnt As Integer = UBound(PolyMets.VtxPts)
                For I = 0 To Cnt - 1
                    Bearing = DotNetSupp.GenFormat.FmtBearing(GenMath.AzimuthX(PolyMets.VtxPts(I), PolyMets.VtxPts(I + 1)), 0, 0)
                    Dist = Format(GenMath.DistanceX(PolyMets.VtxPts(I), PolyMets.VtxPts(I + 1), False), "0.00")
                    ResGrd.Rows.Add(Bearing, Dist)
                Next I
                ' A closing segment from the last vertex back to the first is always added, so
                ' four vertices give four rows.
                Bearing = DotNetSupp.GenFormat.FmtBearing(GenMath.AzimuthX(PolyMets.VtxPts(Cnt), PolyMets.VtxPts(0)), 0, 0)
                Dist = Format(GenMath.DistanceX(PolyMets.VtxPts(Cnt), PolyMets.VtxPts(0), False), "0.00")
                ResGrd.Rows.Add(Bearing, Dist)
            End With
        End If
        ' Pending window messages are processed before the form reappears.
        DotNetSupp.GenSystem.DoEvents()
        Me.Show()
    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub TbrCpy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TbrCpy.Click
        DotNetSupp.GenDataGrid.Copy(ResGrd)
    End Sub

    Private Sub TbrExl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrExl.Click
        DotNetSupp.GenDataGrid.SendToExcel(ResGrd, False)
    End Sub

    Private Sub TbrPrt_Click(sender As Object, e As EventArgs) Handles TbrPrt.Click
        SupExtDataGrid.SendToBrowser(ResGrd)
    End Sub

    Private Sub TbrSav_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TbrSav.Click
        DotNetSupp.GenDataGrid.SendToFile(ResGrd)
    End Sub

    Private Sub TbrTbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrTbl.Click
        Call SupExtDataGrid.SendToTable(ResGrd)
    End Sub

    Private Sub TbrWrd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TbrWrd.Click
        DotNetSupp.GenDataGrid.SendToWord(ResGrd, False)
    End Sub


End Class
