' Provides a grid-based dialog for creating or editing a polyline's vertices in a drawing. Vertex
' coordinates, widths and bulge factors are shown in rows of PrcGrd. Picking a polyline copies its
' PlnObj data into the grid; saving copies the grid back into PlnObj and writes it to the drawing.
' ObjHnd is shared by these paths: -1 means the next save adds a new polyline, and any other value
' means the save updates that object. SetColVis switches between 2D mode (one elevation field plus
' widths and bulge) and 3D mode (an elevation for each vertex), and ElvFld.Enabled later tells
' saving which mode is active.
Imports DotNetSupp
Imports DotNetSupp.GenForms
Imports DotNetSupp.GenFormat
Imports DotNetSupp.GenSystem

Imports ZalvaVio.AcdApp
Imports ZalvaVio.AppSupport
Imports ZalvaVio.GenMath
Imports ZalvaVio.GenOther
Imports ZalvaVio.GenPolyline
Imports ZalvaVio.GenTypeDef
Imports ZalvaVio.SupExtEditor

Public Class PolyEditor

    Private ObjHnd As Long = -1
    ''' <summary>
    ''' Stays True until the form's Load handler finishes, so the RowsAdded handler skips setting
    ''' defaults during form construction.
    ''' </summary>
    Private IsLoad As Boolean = True
    Private PlnObj As DsPolylineX = Nothing
    Private ObjKey As String = "PlnEdtDia"

    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then Me.Close()

    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)

        If DarkTheme(ActEdt) Then SetDark(Me, AppUseBlu)

        Me.KeyPreview = True

        ' From here on, every added row gets zero widths and bulge, including rows added while
        ' loading a polyline, which are then overwritten.
        IsLoad = False

    End Sub

    Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' The form always opens as an empty 2D polyline.
        Call New2DP_Click(Nothing, Nothing)

    End Sub

    Private Sub New2DP_Click(sender As Object, e As EventArgs) Handles New2DP.Click

        ' Resetting the handle makes the next save add a new object instead of updating the last
        ' one.
        ObjHnd = -1
        PrcGrd.Rows.Clear()
        ElvFld.Text = "0.00"
        SetColVis(2)

    End Sub

    Private Sub New3DP_Click(sender As Object, e As EventArgs) Handles New3DP.Click

        ObjHnd = -1
        PrcGrd.Rows.Clear()
        ElvFld.Text = ""
        SetColVis(3)

    End Sub

    Private Sub PlnGrd_KeyDown(sender As Object, e As KeyEventArgs) Handles PrcGrd.KeyDown

        ' Ctrl+Enter jumps to the first column of the next row, but only when a row exists below
        ' the current cell.
        If e.Control AndAlso e.KeyCode = Keys.Enter AndAlso PrcGrd.CurrentCell IsNot Nothing AndAlso PrcGrd.CurrentCell.RowIndex + 1 < PrcGrd.RowCount Then
            PrcGrd.CurrentCell = PrcGrd.Item(0, PrcGrd.CurrentCell.RowIndex + 1)
        End If

    End Sub

    Private Sub PlnGrd_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles PrcGrd.RowsAdded

        If IsLoad Then Exit Sub

        PrcGrd.Item("BegWid", e.RowIndex).Value = 0.0
        PrcGrd.Item("EndWid", e.RowIndex).Value = 0.0
        PrcGrd.Item("BulFac", e.RowIndex).Value = 0.0

    End Sub

    Private Sub PlnLod_Click(sender As Object, e As EventArgs) Handles PlnLod.Click

        ' The form is disabled and hidden while the user picks in the drawing, and it is restored
        ' below whether or not the pick succeeds.
        Me.Enabled = False
        Me.Hide()

        If PmtGetObject("Select Polyline: ", ObjHnd, Nothing, "POLYLINE,LWPOLYLINE", "") Then

            DoEvents()

            If PolyGetX(ObjHnd, PlnObj) Then

                PrcGrd.Rows.Clear()
                PrcGrd.SuspendLayout()

                For Each P As PointXYZ In PlnObj.VtxPts
                    PrcGrd.Rows.Add(P.X, P.Y, P.Z)
                Next

                For I As Integer = 0 To PlnObj.VtxPts.Length - 1
                    PrcGrd.Item("BegWid", I).Value = PlnObj.WidEnd(I)
                    PrcGrd.Item("EndWid", I).Value = PlnObj.WidBeg(I)
                    PrcGrd.Item("BulFac", I).Value = PlnObj.HorBul(I)
                Next

                PrcGrd.ResumeLayout()

                ' A polyline whose vertices all lie at one elevation opens in 2D mode, and that
                ' elevation is taken from the first vertex.
                If PntIsFlatX(PlnObj.VtxPts) Then
                    SetColVis(2)
                    ElvFld.Text = FormatSig(PlnObj.VtxPts(0).Z, 16)
                Else
                    SetColVis(3)
                    ElvFld.Text = ""
                End If

            End If

        End If

        Me.Enabled = True

        ' Changing the width by one pixel and back forces the grid to lay itself out again after
        ' it was refilled while hidden.
        PrcGrd.Width += 1
        PrcGrd.Width -= 1

        Me.Show()

    End Sub

    Private Sub PlnSav_Click(sender As Object, e As EventArgs) Handles PlnSav.Click

        ' The last grid row is left out, so a save needs at least two vertex rows. For example, a
        ' RowCount of 5 writes vertices 0 through 3.
        If PrcGrd.RowCount > 2 Then

            PolylineResizeX(PlnObj, PrcGrd.RowCount - 1, False)

            For I As Integer = 0 To PrcGrd.RowCount - 2

                PlnObj.VtxPts(I).X = PrcGrd.Item("VtxHor", I).Value
                PlnObj.VtxPts(I).Y = PrcGrd.Item("VtxVer", I).Value
                ' In 2D mode every vertex takes the single elevation from ElvFld. In 3D mode each
                ' row's VtxElv value is used.
                If ElvFld.Enabled Then
                    PlnObj.VtxPts(I).Z = ElvFld.Text
                Else
                    PlnObj.VtxPts(I).Z = PrcGrd.Item("VtxElv", I).Value
                End If
                PlnObj.WidEnd(I) = PrcGrd.Item("BegWid", I).Value
                PlnObj.WidBeg(I) = PrcGrd.Item("EndWid", I).Value
                PlnObj.HorBul(I) = PrcGrd.Item("BulFac", I).Value

            Next

            ' A new polyline takes the active layer and colour, and its handle is stored so that
            ' later saves update it.
            If ObjHnd = -1 Then
                PlnObj.Layer = ActiveLayer()
                PlnObj.Color = ActiveColor()
                ObjHnd = PolyAddX("Current", PlnObj)
            Else
                PolyUpdateX(ObjHnd, PlnObj)
            End If

        Else
            MsgBox("Insufficient Number of Points", vbExclamation, Me.Text)
        End If

    End Sub

    Private Sub PntPik_Click(sender As Object, e As EventArgs) Handles PntPik.Click

        Dim BasPnt As PointXYZ
        Dim PikPnt As PointXYZ

        ' Only X and Y of the current row are replaced. Elevation and widths keep their values,
        ' and a current cell must exist.
        If PmtGetPoint("Point Location: ", BasPnt, PikPnt, False, False) Then
            PrcGrd.Item("VtxHor", PrcGrd.CurrentCell.RowIndex).Value = PikPnt.X
            PrcGrd.Item("VtxVer", PrcGrd.CurrentCell.RowIndex).Value = PikPnt.Y
        End If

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
    ''' Passing 2 selects 2D mode, and any other value selects 3D mode.
    ''' </summary>
    Private Sub SetColVis(PlnDim As Integer)

        If PlnDim = 2 Then

            ElvLab.Enabled = True
            ElvFld.Enabled = True
            PrcGrd.Columns("VtxElv").Visible = False
            PrcGrd.Columns("BegWid").Visible = True
            PrcGrd.Columns("EndWid").Visible = True
            PrcGrd.Columns("BulFac").Visible = True

        Else

            ElvLab.Enabled = False
            ElvFld.Enabled = False
            PrcGrd.Columns("VtxElv").Visible = True
            PrcGrd.Columns("BegWid").Visible = False
            PrcGrd.Columns("EndWid").Visible = False
            PrcGrd.Columns("BulFac").Visible = False

        End If

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click

        Call ShowHelp(ActEdt, ObjKey)

    End Sub

    Private Sub TbrExl_Click(sender As Object, e As EventArgs) Handles TbrExl.Click

        Call GenDataGrid.SendToExcel(PrcGrd, False)

    End Sub

    Private Sub TbrPrt_Click(sender As Object, e As EventArgs) Handles TbrPrt.Click

        Call SupExtDataGrid.SendToBrowser(PrcGrd)

    End Sub

    Private Sub TbrSav_Click(sender As Object, e As EventArgs) Handles TbrSav.Click

        Call GenDataGrid.SendToFile(PrcGrd)

    End Sub

    Private Sub TbrTbl_Click(sender As Object, e As EventArgs) Handles TbrTbl.Click

        Call SupExtDataGrid.SendToTable(PrcGrd)

    End Sub

    Private Sub TbrWrd_Click(sender As Object, e As EventArgs) Handles TbrWrd.Click

        Call GenDataGrid.SendToWord(PrcGrd, False)

    End Sub

    Private Sub VtxSho_Click(sender As Object, e As EventArgs) Handles VtxSho.Click

        ' Only X and Y are set from the current row, so the marker ignores the row's elevation.
        Dim Pos As PointXYZ

        Pos.X = PrcGrd.Item("VtxHor", PrcGrd.CurrentCell.RowIndex).Value
        Pos.Y = PrcGrd.Item("VtxVer", PrcGrd.CurrentCell.RowIndex).Value
        GrMarker(O2N(Pos), 1)

    End Sub

End Class
