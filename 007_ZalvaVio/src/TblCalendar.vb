Imports DotNetSupp

''' <summary>
''' Makes a month's calendar as a table: the month and year as title, the day names as headers,
''' then one row per week with the day numbers under their weekdays.
''' </summary>
Public Class TblCalendar
    Private ObjKey As String = "TblMakCal"

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        Dim CalDay As New Date(CInt(CalYea.Value), CalMon.SelectedIndex + 1, 1)
        Using DG As New DataGridView()
            DG.AllowUserToAddRows = False
            ' Seven columns named by weekday, starting on Sunday or, with WekMon, on Monday.
            Dim FstDay As Integer = IIf(WekMon.Checked, DayOfWeek.Monday, DayOfWeek.Sunday)
            For C As Integer = 0 To 6
                Dim DayNam As String = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.AbbreviatedDayNames((FstDay + C) Mod 7)
                DG.Columns.Add("_" & C.ToString(), DayNam)
            Next
            ' The first of the month goes under its weekday; each Sunday (or Monday) starts a row.
            Dim Col As Integer = (CalDay.DayOfWeek - FstDay + 7) Mod 7
            DG.Rows.Add()
            While CalDay.Month = CalMon.SelectedIndex + 1
                DG(Col, DG.RowCount - 1).Value = CalDay.Day.ToString
                CalDay = CalDay.AddDays(1)
                Col += 1
                If Col = 7 AndAlso CalDay.Month = CalMon.SelectedIndex + 1 Then
                    DG.Rows.Add()
                    Col = 0
                End If
            End While
            ' The title reaches SendToTable through the grid's Tag.
            DG.Tag = TblTit.Text
            SupExtDataGrid.SendToTable(DG)
        End Using
        Me.Close()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, ObjKey)
    End Sub

    Private Sub CalDate_Changed(sender As Object, e As EventArgs) Handles CalMon.SelectedIndexChanged, CalYea.ValueChanged
        If CalMon.SelectedIndex >= 0 Then TblTit.Text = CalMon.Text & " " & CalYea.Value.ToString
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "WekMon", WekMon.Checked)
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
        CalMon.Items.AddRange(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.MonthNames.Take(12).ToArray)
        CalYea.Value = Today.Year
        CalMon.SelectedIndex = Today.Month - 1
        WekMon.Checked = CBool(GenRegistry.RegGetValue("ZalvaVio", ObjKey, "WekMon", False))
    End Sub

End Class
