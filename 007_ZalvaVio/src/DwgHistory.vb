Imports Bricscad.ApplicationServices

''' <summary>
''' The DwgHisDia palette: the drawings opened or made current in this session, the latest at
''' the top. A double-click opens the drawing, or makes it current when it is open already.
''' </summary>
Public Class DwgHistory

    Private Sub DwgHistory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each Doc As Document In Application.DocumentManager
            AddDrawing(Doc)
        Next
        AddHandler Application.DocumentManager.DocumentCreated, AddressOf DocumentChanged
        AddHandler Application.DocumentManager.DocumentActivated, AddressOf DocumentChanged
    End Sub

    Private Sub DwgHistory_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler Application.DocumentManager.DocumentCreated, AddressOf DocumentChanged
        RemoveHandler Application.DocumentManager.DocumentActivated, AddressOf DocumentChanged
    End Sub

    Private Sub DocumentChanged(sender As Object, e As DocumentCollectionEventArgs)
        AddDrawing(e.Document)
    End Sub

    ''' <summary>Puts the drawing's file at the top; only saved drawings (with a file) are listed.</summary>
    Private Sub AddDrawing(Doc As Document)
        If Doc Is Nothing OrElse Not Doc.IsNamedDrawing Then Exit Sub
        Dim FilNam As String = Doc.Name
        For Idx As Integer = HisLst.Items.Count - 1 To 0 Step -1
            If String.Equals(CStr(HisLst.Items(Idx)), FilNam, StringComparison.OrdinalIgnoreCase) Then HisLst.Items.RemoveAt(Idx)
        Next
        HisLst.Items.Insert(0, FilNam)
    End Sub

    Private Sub HisLst_DoubleClick(sender As Object, e As EventArgs) Handles HisLst.DoubleClick
        If HisLst.SelectedItem Is Nothing Then Exit Sub
        Dim FilNam As String = CStr(HisLst.SelectedItem)
        For Each Doc As Document In Application.DocumentManager
            If String.Equals(Doc.Name, FilNam, StringComparison.OrdinalIgnoreCase) Then
                Application.DocumentManager.MdiActiveDocument = Doc
                Exit Sub
            End If
        Next
        If Not IO.File.Exists(FilNam) Then
            MsgBox("Drawing Not Found!" & vbCrLf & FilNam, MsgBoxStyle.Exclamation, "Drawing History")
            Exit Sub
        End If
        Application.DocumentManager.Open(FilNam, False)
    End Sub

End Class
