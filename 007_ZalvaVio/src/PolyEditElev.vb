''' <summary>
''' PlnEdtElv: the elevations of a picked polyline's vertices in a grid; OK writes the edited ones back.
''' </summary>
Public Class PolyEditElev
    ''' <summary>
    ''' Filled by SelPol_Click and read by Accept_Click; its VtxPts stays Nothing until a polyline
    ''' has been read, and Accept_Click checks for that.
    ''' </summary>
    Private PlnDat As New GenTypeDef.DsPolylineX

    Private Sub MainForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ResGrd.Columns.Add("", "Vertex")
        ResGrd.Columns.Add("", "Elevation")
        ' The vertex number column is fixed, and rows can't be added or deleted, so the rows keep
        ' matching the vertex array one to one.
        ResGrd.Columns(0).ReadOnly = True
        ResGrd.AllowUserToAddRows = False
        ResGrd.AllowUserToDeleteRows = False
        ResGrd.RowHeadersVisible = False
    End Sub

    Private Sub SelPol_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles SelPol.Click
        Dim Ent As Long = 0 : Dim XYZ As New GenTypeDef.PointXYZ
        ' The form hides so the user can pick in the drawing, and it shows again whatever the pick
        ' returns.
        Me.Hide()
        ' The grid is refilled only when both the pick and the read succeed; otherwise the earlier
        ' rows stay.
        If AcdApp.PmtGetObject("DS> Select Polyline: ", Ent, XYZ, "POLYLINE,LWPOLYLINE") AndAlso GenOther.PolyGetX(Ent, PlnDat) Then
            ResGrd.Rows.Clear()
            For I As Integer = 0 To UBound(PlnDat.VtxPts)
                ResGrd.Rows.Add(I + 1, Format(PlnDat.VtxPts(I).Z, "0.000"))
            Next
        End If
        DotNetSupp.GenSystem.DoEvents()
        Me.Show()
    End Sub

    ''' <summary>Every elevation must be a number; a 2D polyline keeps one elevation, that of its first vertex.</summary>
    Private Sub Accept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Accept.Click
        If PlnDat.VtxPts Is Nothing Then
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> No polyline selected", True)
            Exit Sub
        End If
        For Each Row As DataGridViewRow In ResGrd.Rows
            If Not IsNumeric(Row.Cells(1).Value) Then
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Elevation of vertex " & Row.Cells(0).Value & " is not a number", True)
                Exit Sub
            End If
            ' Row.Index is the vertex index, because rows were added in vertex order; a later
            ' non-numeric cell stops the loop after earlier Z values are already stored in PlnDat,
            ' but nothing is written to the drawing.
            PlnDat.VtxPts(Row.Index).Z = CDbl(Row.Cells(1).Value)
        Next
        GenOther.PolyUpdateX(PlnDat.Handle, PlnDat)
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
