' A modeless form lists the active drawing's custom properties from its summary info in a grid and
' turns the chosen row into an AutoCAD field on a picked annotation. DisplayData fills the grid,
' and document created, current and destroyed events keep it in step with the active drawing.
' Accept builds a CustomDP field code from the row name, the format list and the prefix and suffix
' boxes. It then replaces any child fields of the entity's TEXT field with the new one. The format
' choice and the prefix option are stored in the registry on load and dispose.
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports DotNetSupp

Public Class FldQuickCustom
    Private ObjKey As String = "AnnFldCus"

    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click
        If WrkGrd.CurrentCell Is Nothing Then Exit Sub
        ' Brings the editor window to the front so the nested pick prompt can take input while the
        ' form is open.
        AppActivate(SupExtEditor.Caption(SupExtEditor.ActEdt))
        Dim SelEnt As New PromptNestedEntityOptions(vbCrLf + "DS> Existing Annotation:")
        Dim SelRes As PromptNestedEntityResult = SupExtEditor.ActEdt.GetNestedEntity(SelEnt)
        If SelRes.Status = PromptStatus.OK Then
            Dim CusProp As String = WrkGrd.Item(0, WrkGrd.CurrentCell.RowIndex).Value
            Dim FldDef As String = ""
            ' A SelectedIndex of -1 (nothing chosen) or 0 gives a bare field; for example, index 3
            ' adds a \f format of %tc3 to the code.
            If FldFmt.SelectedIndex < 1 Then
                FldDef = "%<\AcVar CustomDP." & CusProp & ">%"
            Else
                FldDef = "%<\AcVar CustomDP." & CusProp & " \f " & GenStrings.InQuotes("%tc" & FldFmt.SelectedIndex.ToString, """") & ">%"
            End If
            ' The prefix and suffix are literal text around the field code, so "Client:" plus the
            ' field shows the label before the value.
            FldDef = PreStr.Text + FldDef + SufStr.Text
            Using DocLck As DocumentLock = SupExtEditor.ActDoc.LockDocument
                Using AcTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                    Dim AcEnt As Entity = SelRes.ObjectId.GetObject(OpenMode.ForWrite)
                    ' The existing child fields are looked up through ACAD_FIELD and TEXT in the
                    ' extension dictionary and erased, so the new field replaces them and is not
                    ' stacked on top.
                    If AcEnt.HasFields Then
                        Dim xDictionary As DBDictionary = AcEnt.ExtensionDictionary.GetObject(OpenMode.ForRead)
                        Dim fieldDefinitionsDict As DBDictionary = xDictionary.GetAt("ACAD_FIELD").GetObject(OpenMode.ForRead)
                        Dim fieldTextEnt As Field = fieldDefinitionsDict.GetAt("TEXT").GetObject(OpenMode.ForRead)
                        Dim afldExistingChildFields() As Field = fieldTextEnt.GetChildren()
                        For Each fld As Field In afldExistingChildFields
                            Using fld
                                fld.UpgradeOpen()
                                fld.Erase()
                            End Using
                        Next
                    End If
                    Dim fld0 As New Field(FldDef)
                    fld0.Evaluate()
                    AcEnt.SetField(fld0)
                    ' Registers the new field with the transaction so the commit stores it along
                    ' with the entity change.
                    AcTrn.AddNewlyCreatedDBObject(fld0, True)
                    ' Re-evaluates all fields in the drawing so the annotation shows the
                    ' property's current value.
                    SupExtDatabase.ActDbs.EvaluateFields()
                    AcTrn.Commit()
                End Using
            End Using
            ShowPrompt(SupExtEditor.ActEdt)
        End If
    End Sub

    Private Sub DocActivated(sender As Object, e As DocumentCollectionEventArgs)
        DisplayData()
    End Sub

    Private Sub DocCreated(sender As Object, e As DocumentCollectionEventArgs)
        If e.Document IsNot Nothing Then DisplayData()
    End Sub

    Private Sub DocDestroyed(sender As Object, e As DocumentCollectionEventArgs)
        ' Empties the grid for the closing drawing; DocActivated refills it when another drawing
        ' becomes current.
        WrkGrd.Rows.Clear()
    End Sub

    Private Sub MainForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "FldFmt", FldFmt.Text)
        GenRegistry.RegPutValue("ZalvaVio", ObjKey, "PreUpd", PreUpd.Checked)
        ' These removals match the AddHandler calls in MainForm_Load, so a disposed form no longer
        ' gets document events.
        RemoveHandler Application.DocumentManager.DocumentCreated, AddressOf DocCreated
        RemoveHandler Application.DocumentManager.DocumentBecameCurrent, AddressOf DocActivated
        RemoveHandler Application.DocumentManager.DocumentToBeDestroyed, AddressOf DocDestroyed
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If DarkTheme(ActEdt) Then GenForms.SetDark(Me, AppUseBlu)
        FldFmt.Text = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "FldFmt", "(None)")
        PreUpd.Checked = GenRegistry.RegGetValue("ZalvaVio", ObjKey, "PreUpd", False)
        AddHandler Application.DocumentManager.DocumentCreated, AddressOf DocCreated
        AddHandler Application.DocumentManager.DocumentBecameCurrent, AddressOf DocActivated
        AddHandler Application.DocumentManager.DocumentToBeDestroyed, AddressOf DocDestroyed
    End Sub


    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, ObjKey)
    End Sub

    Private Sub WrkGrd_SelectionChanged(sender As Object, e As EventArgs) Handles WrkGrd.SelectionChanged
        ' With PreUpd checked, choosing row "Client" sets the prefix to "Client:".
        If PreUpd.Checked AndAlso WrkGrd.CurrentCell IsNot Nothing Then PreStr.Text = WrkGrd.Item(0, WrkGrd.CurrentCell.RowIndex).Value & ":"
    End Sub

    Private Sub DisplayData()
        Using AcTrn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim AcDBS As New DatabaseSummaryInfoBuilder(SupExtDatabase.ActDbs.SummaryInfo)
            Dim Index As Integer
            WrkGrd.Rows.Clear()
            Dim CProp As System.Collections.IDictionary
            CProp = AcDBS.CustomPropertyTable
            For Each CusPrp As DictionaryEntry In CProp
                Index = WrkGrd.Rows.Add(CusPrp.Key, CusPrp.Value)
                WrkGrd.Rows(Index).Tag = CusPrp.Key
            Next
            ' Clearing the current cell makes Accept do nothing until the user picks a row again.
            WrkGrd.CurrentCell = Nothing
            AcTrn.Commit()
        End Using
        GenSystem.DoEvents()
    End Sub

    Private Sub GrdRef_Click(sender As Object, e As EventArgs) Handles GrdRef.Click
        DisplayData()
    End Sub
End Class
