' Lets the user pick a 3D polyline and lists it in a grid: one row per vertex with cumulative
' station and elevation, and between each pair of vertices a segment row with grade, slope, ratio
' and horizontal, vertical and slope distances. The load handler builds the nine columns and sets
' the theme colour. The selection handler hides the form while picking, fills the grid, then shows
' the form again. The toolbar handlers pass the filled grid to copy and export helpers.
Imports System.Math
Imports DotNetSupp

''' <summary>
''' Grade Report for a 3D Polyline
''' </summary>
''' <remarks>
''' </remarks>
Public Class PolyGradeRep

  Private IsInit As Boolean
  Private ObjKey As String = "PlnGrdRep"
  ''' <summary>
  ''' Shades the cells that do not apply to a row; Load replaces it with dark grey under the dark
  ''' theme before any rows are drawn.
  ''' </summary>
  Private BakCol As Color = Color.Gainsboro

  Private Sub Cancel_Click(sender As System.Object, e As System.EventArgs) Handles Cancel.Click
    Me.Close()
  End Sub


  Private Sub HelpShow_Click(sender As System.Object, e As System.EventArgs) Handles HelpShow.Click
    ShowHelp(ActEdt, ObjKey)
  End Sub

  Private Sub SelPol_Click(sender As Object, e As EventArgs) Handles SelPol.Click

    ' The form is hidden so the user can pick in the editor; both the success and the cancel path
    ' reach ExitPoint, which shows it again.
    Me.Hide()

    Dim IdPol As Long = 0
    Dim PtR As PointXYZ = Nothing
    Dim InpStr As String = "Select 3DPolyline: "
    Dim TypLst As String = "3DPOLYLINE"
    Dim DefStr As String = ""

    ' On a cancelled or failed pick the grid is not cleared, so the previous report stays visible.
    If Not AcdApp.PmtGetObject(InpStr, IdPol, PtR, TypLst, DefStr) Then GoTo ExitPoint

    ResGrd.Rows.Clear()

    Dim PolZ As New DsPolylineX
    PolyGetX(IdPol, PolZ)

    'Grades()
    '0. Station
    '1. Elevation
    '2. Grade
    '3. Slope
    '4. Ratio
    '5. H-Dist
    '6. V-Dist
    '7. S-Dist
    '8. Comment

    Dim Nod As Integer = 0

    Dim SttC As String
    Dim ElvC As String
    Dim GrdC As String
    Dim SlpC As String
    Dim RatC As String
    Dim HDsC As String
    Dim VDsC As String
    Dim LDsC As String

    ' Stt is the running station; Std and Vsd hold the station and elevation of the previous
    ' vertex.
    Dim Stt As Double
    Dim Elv As Double
    Dim Std As Double
    Dim Lsd As Double
    Dim Vsd As Double
    Dim Lid As Double
    Dim Vid As Double

    For i As Integer = 0 To UBound(PolZ.VtxPts)

      '8. Comment
      Dim ComC As String = ""

      '1. Elevation
      Elv = PolZ.VtxPts(i).Z

      ' The first vertex has no predecessor, so it gets only a vertex row at station 0.
      If Nod > 0 Then

        '0. Station
        Stt += DistanceX(PolZ.VtxPts(i - 1), PolZ.VtxPts(i), False)

        ' Lid is the length just added to the station, and Vid is the rise (negative for a fall).
        Lid = Stt - Std
        Vid = Elv - Vsd

        ' With Lid 10 and Vid 2, this gives 10.198, a grade of 20.0%, a slope of 11.3° and a ratio
        ' of 5:1; a zero-length segment gives grade and slope 0, and a flat segment gives ratio
        ' 0:1.
        Dim Lsid As Double = Sqrt(Lid ^ 2 + Vid ^ 2)

        '2. Grade
        Dim Grd As Double = IIf(Lid > 0.0, Vid / Lid * 100.0, 0)

        '3. Slope
        Dim Slp As Double = IIf(Lid > 0.0, Rad2Deg(Atan(Vid / Lid)), 0)

        '4. Ratio
        Dim Rat As Double = IIf(Vid <> 0.0, Abs(Lid) / Abs(Vid), 0)

        '2. Grade
        GrdC = Format(Grd, "0.0") & "%"

        '3. Slope
        SlpC = Format(Slp, "0.0") & "°"

        '4. Ratio
        RatC = Format(Rat, "0") & ":1"

        '5. H-Dist
        HDsC = Format(Lid, "0.00")

        '6. V-Dist
        VDsC = Format(Vid, "0.00")

        '7. S-Dist
        LDsC = Format(Lsid, "0.000")

        ' The segment row sits between its two vertex rows; its station, elevation and comment
        ' cells are shaded.
        ResGrd.Rows.Add("", "", GrdC, SlpC, RatC, HDsC, VDsC, LDsC, "")
        ResGrd(0, ResGrd.Rows.Count - 1).Style.BackColor = BakCol
        ResGrd(1, ResGrd.Rows.Count - 1).Style.BackColor = BakCol
        ResGrd(8, ResGrd.Rows.Count - 1).Style.BackColor = BakCol

      End If

      '0. Station
      SttC = Format(Stt, "0.00")

      '1. Elevation
      ElvC = Format(Elv, "##,###.000")

      ' In the vertex row, columns 2 to 7 are shaded because they belong to segment rows.
      ResGrd.Rows.Add(SttC, ElvC, "", "", "", "", "", "", ComC)

      For j As Integer = 2 To 7
        ResGrd(j, ResGrd.Rows.Count - 1).Style.BackColor = BakCol
      Next

      ' Saved so that the next vertex measures its segment from this one.
      Std = Stt
      Vsd = Elv

      Nod += 1

    Next

ExitPoint:

    DoEvents()
    Me.Show()

  End Sub

  ''' <summary>
  ''' The column order here must match the cell positions used in SelPol_Click for Rows.Add and
  ''' shading.
  ''' </summary>
  Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load

    If DarkTheme(ActEdt) Then
      BakCol = Color.FromArgb(64, 64, 64)
      SetDark(Me, AppUseBlu)
    End If

    '0. Station
    ResGrd.Columns.Add("", "Station")

    '1. Elevation
    ResGrd.Columns.Add("", "Elevation")

    '2. Grade
    ResGrd.Columns.Add("", "Grade")

    '3. Slope
    ResGrd.Columns.Add("", "Slope")

    '4. Ratio
    ResGrd.Columns.Add("", "Ratio")

    '5. H-Dist
    ResGrd.Columns.Add("", "H-Dist")

    '6. V-Dist
    ResGrd.Columns.Add("", "V-Dist")

    '7. S-Dist
    ResGrd.Columns.Add("", "S-Dist")

    '8. Comment
    ResGrd.Columns.Add("", "Comment")

    'Align column header center
    ResGrd.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

    'Align right except last column
    For i As Integer = 0 To ResGrd.ColumnCount - 2
      ' Every column except Comment is right-aligned and sized to its content, while Comment fills
      ' the remaining width.
      ResGrd.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      ResGrd.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
    Next
    With ResGrd
      .Columns(.ColumnCount - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End With

    'Stop adding rows
    ResGrd.AllowUserToAddRows = False

    'Stop deleting rows
    ResGrd.AllowUserToDeleteRows = False

    'To allow copy columns, do not turn off column sorting

    'Don't allow vertical movement
    ResGrd.AllowUserToResizeRows = False

    ResGrd.DefaultCellStyle.Font = New Font("Tahoma", 8.25)
    ResGrd.MultiSelect = False
    ResGrd.RowHeadersVisible = False

  End Sub

  ''' <summary>
  ''' Each toolbar button exports whatever the grid currently holds, which is nothing until a
  ''' polyline has been selected.
  ''' </summary>
  Private Sub TbrCpy_Click(sender As Object, e As EventArgs) Handles TbrCpy.Click
    GenDataGrid.Copy(ResGrd)
  End Sub

  Private Sub TbrExl_Click(sender As Object, e As EventArgs) Handles TbrExl.Click
    GenDataGrid.SendToExcel(ResGrd, False)
  End Sub

  Private Sub TbrPrt_Click(sender As Object, e As EventArgs) Handles TbrPrt.Click

    SupExtDataGrid.SendToBrowser(ResGrd)

  End Sub

  Private Sub TbrSav_Click(sender As Object, e As EventArgs) Handles TbrSav.Click
    GenDataGrid.SendToFile(ResGrd)
  End Sub

  Private Sub TbrTbl_Click(sender As Object, e As EventArgs) Handles TbrTbl.Click
    SupExtDataGrid.SendToTable(ResGrd)
  End Sub

  Private Sub TbrWrd_Click(sender As Object, e As EventArgs) Handles TbrWrd.Click
    GenDataGrid.SendToWord(ResGrd, False)
  End Sub

End Class
