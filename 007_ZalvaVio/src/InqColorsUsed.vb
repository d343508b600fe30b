' Builds a report of the colours used in the active drawing and lists, for each colour, the layers
' its entities sit on. On load, the form selects entities with a wildcard type filter and opens
' each one by handle inside a single read transaction. It records each colour's display name,
' except ByLayer, against a comma-separated list of distinct layer names. It then fills PrcGrd
' with one row per colour. The toolbar handlers export or print that grid and only read rows
' filled by the load step.
Imports Bricscad.ApplicationServices
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports Bricscad.EditorInput
Imports DotNetSupp
Imports TD = Teigha.DatabaseServices

Public Class InqColorsUsed
    ''' <summary>
    ''' Each export handler passes the same grid to a shared helper, so a new column appears in all
    ''' outputs.
    ''' </summary>
    Private Sub ClpCpy_Click(sender As Object, e As EventArgs) Handles ClpCpy.Click
        GenDataGrid.Copy(PrcGrd)
    End Sub

    Private Sub DrwTbl_Click(sender As Object, e As EventArgs) Handles DrwTbl.Click
        SupExtDataGrid.SendToTable(PrcGrd)
    End Sub

    Private Sub ExpExl_Click(sender As Object, e As EventArgs) Handles ExpExl.Click
        GenDataGrid.SendToExcel(PrcGrd, False)
    End Sub

    Private Sub ExpWrd_Click(sender As Object, e As EventArgs) Handles ExpWrd.Click
        GenDataGrid.SendToWord(PrcGrd, False)
    End Sub

    Private Sub FilSav_Click(sender As Object, e As EventArgs) Handles FilSav.Click
        GenDataGrid.SendToFile(PrcGrd)
    End Sub

    Private Sub Help_Click(sender As Object, e As EventArgs) Handles Help.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt(), "colused.htm")
    End Sub

    Private Sub Print_Click(sender As Object, e As EventArgs) Handles Print.Click
        SupExtDataGrid.SendToBrowser(PrcGrd)
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt()) Then GenForms.SetDark(Me, AppSupport.AppUseBlu)
        Me.Show()
        Dim Typ(0) As Short
        Dim Val(0) As String
        ' A single filter pair of DXF group 0 (entity type) with "*" lets any entity type match.
        Typ(0) = DxfCode.Start
        Val(0) = "*"
        Dim CurSelSet As List(Of Long)
        CurSelSet = New List(Of Long)
        CurSelSet = AcdApp.GetSelectSetX(Typ, Val, "", Nothing)
        ' With an empty selection the progress bar never starts and the grid stays empty.
        If CurSelSet.Count > 0 Then
            SupExtEditor.ProgressInit(SupExtEditor.ActEdt(), "Evaluating Objects", CurSelSet.Count)
            Dim dic As New Dictionary(Of String, String)
            Dim Db As Database
            Db = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Database
            Using Txn As TD.Transaction = Db.TransactionManager.StartTransaction
                For Each selItm As Long In CurSelSet
                    ' Selection items are raw handle values, so each is turned back into an
                    ' ObjectId before opening.
                    Dim selObjID As ObjectId = Db.GetObjectId(False, New Handle(selItm), 0)
                    Dim selObj As TD.Entity = Txn.GetObject(selObjID, OpenMode.ForRead)
                    Dim colName As String = selObj.Color.ColorNameForDisplay
                    Dim layerName As String = selObj.Layer.ToString
                    ' The upper-case comparison skips ByLayer in any casing, while ByBlock and
                    ' explicit colours are kept.
                    If colName.ToUpper <> "BYLAYER" Then
                        If Not dic.ContainsKey(colName) Then
                            dic.Add(colName, layerName)
                        Else
                            Dim lyrs As String = dic(colName)
                            ' The split check keeps layers distinct: red on layers A, B, A yields
                            ' "A,B".
                            If Not lyrs.Split(","c).Contains(layerName) Then
                                lyrs += "," & layerName
                                dic(colName) = lyrs
                            End If
                        End If
                    End If
                    SupExtEditor.ProgressBump(SupExtEditor.ActEdt())
                Next
            End Using
            SupExtEditor.ProgressStop(SupExtEditor.ActEdt())
            ' Rows follow the dictionary's enumeration order: the colour in the first column, its
            ' layer list in the second.
            For Each kvp As KeyValuePair(Of String, String) In dic
                PrcGrd.Rows.Add(New Object() {kvp.Key, kvp.Value})
            Next
        End If
    End Sub
End Class
