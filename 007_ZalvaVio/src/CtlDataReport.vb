Imports DotNetSupp

''' <summary>
''' A report panel: header lines (a caption and its value each) above a table, one row per data row
''' and one column per data column, written as plain text in fixed-width columns. The owner sets the
''' header and the data, then calls Generate; the Help button shows the topic the owner sets.
''' </summary>
Public Class CtlDataReport
    Inherits UserControl

    Friend WithEvents RepBar As New ToolStrip
    Friend WithEvents ShoHlp As New ToolStripButton("Help")
    Friend WithEvents RepTxt As New TextBox

    Dim RepHeader As New Dictionary(Of String, String)
    Dim RepData As New DataTable
    Dim HelpTopic As String = ""
    Dim NumericsOn As Boolean = True

    Public Sub New()
        RepBar.GripStyle = ToolStripGripStyle.Hidden
        RepBar.Items.Add(ShoHlp)
        RepTxt.Multiline = True
        RepTxt.ReadOnly = True
        RepTxt.WordWrap = False
        RepTxt.ScrollBars = ScrollBars.Both
        RepTxt.Font = New Font(FontFamily.GenericMonospace, 9)
        RepTxt.Dock = DockStyle.Fill
        Controls.Add(RepTxt)
        Controls.Add(RepBar)
    End Sub

    Public Sub SetHeader(Header As Dictionary(Of String, String))
        RepHeader = Header
    End Sub

    Public Sub SetData(Data As DataTable)
        RepData = Data
    End Sub

    Public Sub SetHelpTopic(Topic As String)
        HelpTopic = Topic
    End Sub

    ''' <summary>With numerics on, cells that read as numbers are aligned right; off, all align left.</summary>
    Public Sub ShowNumerics(Show As Boolean)
        NumericsOn = Show
    End Sub

    ''' <summary>Writes the report: the header lines, a blank line, the column titles, a rule and the rows.</summary>
    Public Sub Generate()
        Dim Sb As New System.Text.StringBuilder
        For Each Kvp As KeyValuePair(Of String, String) In RepHeader
            Sb.AppendLine(Kvp.Key & " " & Kvp.Value)
        Next
        Sb.AppendLine()
        Dim ColCnt As Integer = RepData.Columns.Count
        Dim Wid(ColCnt - 1) As Integer
        For C = 0 To ColCnt - 1
            Wid(C) = RepData.Columns(C).ColumnName.Length
            For Each Row As DataRow In RepData.Rows
                Wid(C) = Math.Max(Wid(C), CellText(Row(C)).Length)
            Next
        Next
        Dim Cells As New List(Of String)
        For C = 0 To ColCnt - 1
            Cells.Add(RepData.Columns(C).ColumnName.PadRight(Wid(C)))
        Next
        Sb.AppendLine(String.Join("  ", Cells).TrimEnd)
        Sb.AppendLine(New String("-"c, Math.Max(0, Wid.Sum + 2 * (ColCnt - 1))))
        For Each Row As DataRow In RepData.Rows
            Cells.Clear()
            For C = 0 To ColCnt - 1
                Dim Txt As String = CellText(Row(C))
                Cells.Add(If(NumericsOn AndAlso IsNumeric(Txt), Txt.PadLeft(Wid(C)), Txt.PadRight(Wid(C))))
            Next
            Sb.AppendLine(String.Join("  ", Cells).TrimEnd)
        Next
        RepTxt.Text = Sb.ToString
    End Sub

    Private Shared Function CellText(Val As Object) As String
        If Val Is Nothing OrElse IsDBNull(Val) Then Return ""
        Return CStr(Val)
    End Function

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), HelpTopic)
    End Sub
End Class
