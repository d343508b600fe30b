' InqDetailList: the dialog of InqDetLst: the details of a picked object, each readable property
' with its value.

Imports Teigha.DatabaseServices
Imports Bricscad.EditorInput

Public Class InqDetailList

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, AppSupport.AppUseBlu)
    End Sub

    ''' <summary>
    ''' Hides the dialog so the user can pick in the drawing, then shows it again whatever the
    ''' outcome. A cancelled pick leaves the earlier list in place, because the list is cleared only
    ''' after a pick succeeds.
    ''' </summary>
    Private Sub SelObj_Click(sender As Object, e As EventArgs) Handles SelObj.Click
        Hide()
        Dim EntRes As PromptEntityResult = ActEdt.GetEntity(New PromptEntityOptions(vbLf & "DS> Select Object to List:"))
        If EntRes.Status = PromptStatus.OK Then
            DetLst.Items.Clear()
            Using Trans As Transaction = ActDbs.TransactionManager.StartTransaction
                Dim CurObj As DBObject = Trans.GetObject(EntRes.ObjectId, OpenMode.ForRead)
                DetLst.Items.Add("Type: " & CurObj.GetType.Name)
                ' Sorting by name keeps the list in alphabetical order, not in the order
                ' reflection returns the properties.
                For Each PrpInf As Reflection.PropertyInfo In CurObj.GetType.GetProperties.OrderBy(Function(P) P.Name)
                    ' Write-only properties and indexed properties are skipped, because GetValue
                    ' with no index arguments cannot read an indexer.
                    If Not PrpInf.CanRead OrElse PrpInf.GetIndexParameters.Length > 0 Then Continue For
                    ' A property that the object cannot give (not applicable to it) is left out.
                    Try
                        ' The invariant culture makes numbers print the same on any locale. A
                        ' property whose value is Nothing shows as an empty string after the
                        ' colon.
                        DetLst.Items.Add(PrpInf.Name & ": " & System.Convert.ToString(PrpInf.GetValue(CurObj), Globalization.CultureInfo.InvariantCulture))
                    Catch ex As Exception
                    End Try
                Next
                Trans.Commit()
            End Using
        End If
        Show()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Close()
    End Sub

End Class
