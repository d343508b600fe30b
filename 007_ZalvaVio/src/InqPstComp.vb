' InqPstComp: the dialog of InqPstCmp: two plot style tables (.ctb/.stb) are read and the lines in
' which they differ listed.
' A table file is a 48-byte header (the version line, then "pmzlibcodec" with no line break),
' twelve bytes (checksum and sizes), then its text packed by zlib.

Imports System.IO

Public Class InqPstComp

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
    End Sub

    Private Sub FilSel_Click(sender As Object, e As EventArgs) Handles FilSl1.Click, FilSl2.Click
        Using DlgBox As New OpenFileDialog With {.Filter = "Plot Style Tables (*.ctb;*.stb)|*.ctb;*.stb", .Title = "Select Plot Style Table"}
            If DlgBox.ShowDialog = DialogResult.OK Then
                If sender Is FilSl1 Then FilNm1.Text = DlgBox.FileName Else FilNm2.Text = DlgBox.FileName
            End If
        End Using
    End Sub

    ''' <summary>The text lines of a plot style table file.</summary>
    Public Shared Function TableLines(ByVal FilNam As String) As List(Of String)
        Dim FilByt As Byte() = File.ReadAllBytes(FilNam)
        ' The 48-byte header, twelve bytes of checksum and sizes, then the two bytes of the zlib header.
        Dim DatPos As Integer = 48 + 12 + 2
        If DatPos > FilByt.Length Then Throw New InvalidDataException("Not a plot style table: " & FilNam)
        Using DefStr As New Compression.DeflateStream(New MemoryStream(FilByt, DatPos, FilByt.Length - DatPos), Compression.CompressionMode.Decompress)
            Using TxtRdr As New StreamReader(DefStr, System.Text.Encoding.ASCII)
                Return TxtRdr.ReadToEnd.TrimEnd(Chr(0)).Split({vbCrLf, vbLf}, StringSplitOptions.None).ToList
            End Using
        End Using
    End Function

    Private Sub Compare_Click(sender As Object, e As EventArgs) Handles Compare.Click
        DifLst.Items.Clear()
        If Not File.Exists(FilNm1.Text) OrElse Not File.Exists(FilNm2.Text) Then
            EchoString(ActEdt, "DS> Select Two Plot Style Tables !!!", True)
            Exit Sub
        End If
        Dim LstOne As List(Of String) = TableLines(FilNm1.Text)
        Dim LstTwo As List(Of String) = TableLines(FilNm2.Text)
        For Idx As Integer = 0 To Math.Max(LstOne.Count, LstTwo.Count) - 1
            Dim LinOne As String = If(Idx < LstOne.Count, LstOne(Idx), "")
            Dim LinTwo As String = If(Idx < LstTwo.Count, LstTwo(Idx), "")
            If LinOne <> LinTwo Then DifLst.Items.Add((Idx + 1).ToString & ": " & LinOne.Trim & "  |  " & LinTwo.Trim)
        Next
        If DifLst.Items.Count = 0 Then DifLst.Items.Add("The tables are the same.")
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

End Class
